' Loads lookup lists from SQL Server into the shared DSCommonInfo data set and binds them to combo
' controls, and also restyles the save button and the main form's tab header. The Setup_ routines
' each drop and rebuild one named table, or in one case the InvClass_Array module array. The Fill_
' routines must run after them, because they bind to or filter those tables by name. Carrier,
' supplier and customer lists are all views over one Counterparty table, whose three sentinel rows
' (blank, "(All)", "(Route)") are kept or dropped by DataView row filters. Address and route lists
' instead query through cn2 into a new local table on each call. Data routines report failures
' through ErrorHandler instead of raising them.
Imports System.Data.SqlClient

Partial Module General

    ''' <summary>
    ''' Rebuilds InvClass_Array from the q_GetInvClassList procedure, storing one trimmed text per
    ''' row from the first column, and sets InvClass_RowCount to the number of rows read. Bound
    ''' loops by InvClass_RowCount, not UBound: when the query returns zero rows, the array still
    ''' holds the two unset slots from the initial ReDim.
    ''' </summary>
    Public Sub Setup_InvClass()

        On Error GoTo errHandler

        ' ReDim without Preserve discards the previous contents and leaves two slots, indexes 0
        ' and 1.
        ReDim InvClass_Array(1)
        InvClass_RowCount = 0
        Dim cmd As SqlCommand
        Dim sqlQuery As String
        Dim dr As SqlDataReader
        Dim i As Long

        ' A bare procedure name works as command text under the default CommandType.Text, because
        ' SQL Server runs a batch that starts with a procedure name as a call to it.
        sqlQuery = "q_GetInvClassList"

        ' The shared connection cn is opened explicitly here because ExecuteReader needs an open
        ' connection. The SqlDataAdapter.Fill calls below do not, since Fill opens and closes a
        ' closed connection itself.
        cn.Open()

        cmd = New SqlCommand(sqlQuery, cn)
        cmd.CommandTimeout = 30

        dr = cmd.ExecuteReader()

        i = 0

        While dr.Read
            ' Resizes the array to exactly i + 1 elements per row and keeps earlier entries. For
            ' example, after three rows it spans indexes 0 to 2 and i ends at 3. On the first row
            ' this shrinks the initial two-slot array to one.
            ReDim Preserve InvClass_Array(i)
            InvClass_Array(i) = Trim(CnvText(dr(0)))
            i = i + 1
        End While

        cn.Close()

        dr.Close()
        dr = Nothing
        cmd = Nothing

        ' Reached only on success. If an error occurs, the count stays at zero.
        InvClass_RowCount = i

        Exit Sub
' On failure, InvClass_RowCount stays 0, but the array may already hold the rows read before the
' error.
errHandler:
        ErrorHandler("General", "InvClass_Array_Refresh", Err.Description, Err.Number)
    End Sub
    ''' <summary>
    ''' Shows the saved state only through the button's image list index: 14 when saved, 13
    ''' otherwise. The border is cleared in both states.
    ''' </summary>
    Public Sub FormatSave(ByVal c As System.Windows.Forms.Button, ByVal Saved As Boolean)
        If Saved = True Then
            c.FlatAppearance.BorderSize = 0
            c.ImageIndex = 14
        Else
            c.ImageIndex = 13
            c.FlatAppearance.BorderSize = 0
        End If
    End Sub
    ''' <summary>
    ''' Highlights one of the five header buttons of frmMain. Values 1 to 5 select cmdOpen,
    ''' cmdReceiving, cmdShipping, cmdStaging or cmdCheck: that button gets its strong color and
    ''' moves to the front, PanelTabColor copies its color, and the other buttons get their pale
    ''' defaults and go to the back. Any other value, including 0, raises PanelSettings instead and
    ''' leaves every button pale.
    ''' </summary>
    Public Sub FormatTabs(ByVal f As frmMain, ByVal SelectedIndex As Integer)
        ' Layout is suspended so the color and z-order changes are applied in one pass by the
        ' PerformLayout at the end, which every branch reaches.
        f.PanelHeader.SuspendLayout()
        If SelectedIndex = 1 Then
            ' The other branches give cmdOpen the pale 219, 219, 219; 153, 153, 153 here marks it
            ' as selected.
            f.cmdOpen.BackColor = Color.FromArgb(153, 153, 153)                     '153, 153, 153
            f.cmdReceiving.BackColor = Color.FromArgb(246, 215, 199)                '246, 215, 199
            f.cmdShipping.BackColor = Color.FromArgb(211, 219, 235)                 '211, 219, 235
            f.cmdStaging.BackColor = Color.FromArgb(216, 191, 216)                  '216, 191, 216
            f.cmdCheck.BackColor = Color.FromArgb(219, 152, 177)                    '219, 152, 177
            ' PanelTabColor always mirrors the selected button, so changing a selected color also
            ' changes the strip.
            f.PanelTabColor.BackColor = f.cmdOpen.BackColor
            f.cmdOpen.BringToFront()
            f.cmdReceiving.SendToBack()
            f.cmdShipping.SendToBack()
            f.cmdStaging.SendToBack()
            f.cmdCheck.SendToBack()
            f.PanelSettings.SendToBack()
        ElseIf SelectedIndex = 2 Then
            f.cmdOpen.BackColor = Color.FromArgb(219, 219, 219)
            f.cmdReceiving.BackColor = Color.FromArgb(234, 138, 26)
            f.cmdShipping.BackColor = Color.FromArgb(211, 219, 235)
            f.cmdStaging.BackColor = Color.FromArgb(216, 191, 216)
            f.cmdCheck.BackColor = Color.FromArgb(219, 152, 177)
            f.PanelTabColor.BackColor = f.cmdReceiving.BackColor
            f.cmdReceiving.BringToFront()
            f.cmdOpen.SendToBack()
            f.cmdShipping.SendToBack()
            f.cmdStaging.SendToBack()
            f.cmdCheck.SendToBack()
            f.PanelSettings.SendToBack()
        ElseIf SelectedIndex = 3 Then
            f.cmdOpen.BackColor = Color.FromArgb(219, 219, 219)
            f.cmdReceiving.BackColor = Color.FromArgb(246, 215, 199)
            ' For example, SelectedIndex 3 gives cmdShipping 89, 103, 204 instead of its pale 211,
            ' 219, 235, and PanelTabColor then takes 89, 103, 204.
            f.cmdShipping.BackColor = Color.FromArgb(89, 103, 204)
            f.cmdStaging.BackColor = Color.FromArgb(216, 191, 216)
            f.cmdCheck.BackColor = Color.FromArgb(219, 152, 177)
            f.PanelTabColor.BackColor = f.cmdShipping.BackColor
            f.cmdShipping.BringToFront()
            f.cmdOpen.SendToBack()
            f.cmdReceiving.SendToBack()
            f.cmdStaging.SendToBack()
            f.cmdCheck.SendToBack()
            f.PanelSettings.SendToBack()
        ElseIf SelectedIndex = 4 Then
            f.cmdOpen.BackColor = Color.FromArgb(219, 219, 219)
            f.cmdReceiving.BackColor = Color.FromArgb(246, 215, 199)
            f.cmdShipping.BackColor = Color.FromArgb(211, 219, 235)
            f.cmdStaging.BackColor = Color.FromArgb(127, 56, 159)
            f.cmdCheck.BackColor = Color.FromArgb(219, 152, 177)
            f.PanelTabColor.BackColor = f.cmdStaging.BackColor
            f.cmdStaging.BringToFront()
            f.cmdOpen.SendToBack()
            f.cmdReceiving.SendToBack()
            f.cmdShipping.SendToBack()
            f.cmdCheck.SendToBack()
            f.PanelSettings.SendToBack()
        ElseIf SelectedIndex = 5 Then
            f.cmdOpen.BackColor = Color.FromArgb(219, 219, 219)
            f.cmdReceiving.BackColor = Color.FromArgb(246, 215, 199)
            f.cmdShipping.BackColor = Color.FromArgb(211, 219, 235)
            f.cmdStaging.BackColor = Color.FromArgb(216, 191, 216)
            f.cmdCheck.BackColor = Color.FromArgb(214, 10, 51)
            f.PanelTabColor.BackColor = f.cmdCheck.BackColor
            f.cmdCheck.BringToFront()
            f.cmdOpen.SendToBack()
            f.cmdReceiving.SendToBack()
            f.cmdShipping.SendToBack()
            f.cmdStaging.SendToBack()
            f.PanelSettings.SendToBack()
        Else
            ' This fallback covers any index outside 1 to 5. PanelTabColor takes cmdOpen's pale
            ' gray, and PanelSettings is brought over all buttons and laid out on its own.
            f.cmdOpen.BackColor = Color.FromArgb(219, 219, 219)
            f.cmdReceiving.BackColor = Color.FromArgb(246, 215, 199)                '246, 215, 199
            f.cmdShipping.BackColor = Color.FromArgb(211, 219, 235)                 '211, 219, 235
            f.cmdStaging.BackColor = Color.FromArgb(216, 191, 216)                  '216, 191, 216
            f.cmdCheck.BackColor = Color.FromArgb(219, 152, 177)                    '219, 152, 177
            f.PanelTabColor.BackColor = f.cmdOpen.BackColor
            f.cmdReceiving.SendToBack()
            f.cmdOpen.SendToBack()
            f.cmdShipping.SendToBack()
            f.cmdStaging.SendToBack()
            f.cmdCheck.SendToBack()
            f.PanelSettings.BringToFront()
            f.PanelSettings.PerformLayout()
        End If
        f.PanelHeader.PerformLayout()
    End Sub

    Public Sub Setup_Counterparties()
        Try
            ' Removing the old table first lets Tables.Add reuse the name, since adding a second
            ' table with the same name raises an error.
            If (DSCommonInfo.Tables("Counterparty") Is Nothing) = False Then DSCommonInfo.Tables.Remove("Counterparty")

            Dim sqlQuery As String
            Dim dad As SqlDataAdapter
            Dim blankrow As DataRow
            Dim allrow As DataRow
            Dim routerow As DataRow


            If GLOCKDEFDEPT = True Then
                sqlQuery = "EXEC q_GetCounterpartyList @Dept"
            Else
                sqlQuery = "q_GetCounterpartyList"
            End If

            dad = New SqlDataAdapter(sqlQuery, cn)
            ' Concatenating with "" turns a Nothing GDEFDEPT into an empty string, so the
            ' parameter always gets a value.
            If GLOCKDEFDEPT = True Then dad.SelectCommand.Parameters.AddWithValue("@Dept", GDEFDEPT & "")

            DSCommonInfo.Tables.Add("Counterparty")
            ' The three sentinel rows are added before Fill so they sit at positions 0, 1 and 2,
            ' ahead of the fetched rows. The table has no columns yet, so their fields can only be
            ' set after Fill creates the columns from the result set.
            blankrow = DSCommonInfo.Tables("Counterparty").Rows.Add()
            allrow = DSCommonInfo.Tables("Counterparty").Rows.Add()
            routerow = DSCommonInfo.Tables("Counterparty").Rows.Add()


            dad.Fill(DSCommonInfo.Tables("Counterparty"))

            ' The procedure's result must include CompanyNm, CpID and Role columns, or these
            ' assignments raise and go to the handler. Sentinels carry Role "", so the role tests
            ' in the Fill_ filters never match them; they appear only through explicit OR clauses.
            ' The blank and "(All)" rows both have CpID "", while "(Route)" is matched by its own
            ' CpID.
            allrow("CompanyNm") = "(All)"
            allrow("CpID") = ""
            allrow("Role") = ""
            blankrow("CompanyNm") = " "
            blankrow("CpID") = ""
            blankrow("Role") = ""

            routerow("CompanyNm") = "(Route)"
            routerow("CpID") = "(Route)"
            routerow("Role") = ""

        Catch ex As Exception
            ErrorHandler("General", "Setup_Counterparties", "", 1, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds TradeType with no blank row, so Fill_TradeTypes preselects the first fetched trade
    ''' type.
    ''' </summary>
    Public Sub Setup_TradeTypes()
        Try
            If (DSCommonInfo.Tables("TradeType") Is Nothing) = False Then DSCommonInfo.Tables.Remove("TradeType")

            Dim sqlQuery As String
            Dim dad As SqlDataAdapter


            sqlQuery = "q_GetTradeTypes"

            dad = New SqlDataAdapter(sqlQuery, cn)

            DSCommonInfo.Tables.Add("TradeType")
            dad.Fill(DSCommonInfo.Tables("TradeType"))

        Catch ex As Exception
            ErrorHandler("General", "Setup_TradeTypes", "", 1, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds EquipmentType with a leading blank entry. RTRIM drops trailing spaces from each
    ''' type in the query itself.
    ''' </summary>
    Public Sub Setup_EquipmentTypes()
        Try
            If (DSCommonInfo.Tables("EquipmentType") Is Nothing) = False Then DSCommonInfo.Tables.Remove("EquipmentType")

            Dim sqlQuery As String
            Dim dad As SqlDataAdapter
            Dim blankrow As DataRow

            sqlQuery = "SELECT RTRIM(EqType) AS EqType FROM EquipmentType WITH (NOLOCK) ORDER BY EqType"

            dad = New SqlDataAdapter(sqlQuery, cn)

            DSCommonInfo.Tables.Add("EquipmentType")
            ' The blank row is added before Fill so it sits first. Its EqType is set after Fill
            ' because the column only exists then, and the single space keeps it a visible,
            ' non-empty choice.
            blankrow = DSCommonInfo.Tables("EquipmentType").Rows.Add()

            dad.Fill(DSCommonInfo.Tables("EquipmentType"))
            blankrow("EqType") = " "

        Catch ex As Exception
            ErrorHandler("General", "Setup_EquipmentTypes", "", 1, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Same pattern as Setup_EquipmentTypes, producing a Driver table whose first row is a
    ''' single-space name.
    ''' </summary>
    Public Sub Setup_Drivers()
        Try
            If (DSCommonInfo.Tables("Driver") Is Nothing) = False Then DSCommonInfo.Tables.Remove("Driver")

            Dim sqlQuery As String
            Dim dad As SqlDataAdapter
            Dim blankrow As DataRow

            sqlQuery = "SELECT RTRIM(DriverNm) AS DriverNm FROM Drivers WITH (NOLOCK) ORDER BY DriverNm"

            dad = New SqlDataAdapter(sqlQuery, cn)

            DSCommonInfo.Tables.Add("Driver")
            blankrow = DSCommonInfo.Tables("Driver").Rows.Add()

            dad.Fill(DSCommonInfo.Tables("Driver"))
            blankrow("DriverNm") = " "

        Catch ex As Exception
            ErrorHandler("General", "Setup_Drivers", "", 1, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Binds to the Company table, which must already be in DSCommonInfo with COID and CompanyDesc
    ''' columns. The first row is selected only when the list has items, so an empty table leaves no
    ''' selection.
    ''' </summary>
    Public Sub Fill_Departments(ByVal c As iCombo)
        Try
            c.cb.DataSource = DSCommonInfo.Tables("Company")
            c.cb.ValueMember = "COID"
            c.cb.DisplayMember = "CompanyDesc"

            If c.cb.Items.Count > 0 Then c.cb.SelectedIndex = 0
        Catch ex As Exception
            ErrorHandler("General", "Fill_Departments", "", 1, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Same binding as the iCombo overload, set on the tlDropDown directly instead of through cb.
    ''' </summary>
    Public Sub Fill_Departments(ByVal c As tlDropDown)
        Try
            c.DataSource = DSCommonInfo.Tables("Company")
            c.ValueMember = "COID"
            c.DisplayMember = "CompanyDesc"

            If c.Items.Count > 0 Then c.SelectedIndex = 0
        Catch ex As Exception
            ErrorHandler("General", "Fill_Departments", "", 1, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Value and display are both DriverNm. Index 0 is the blank row that Setup_Drivers places
    ''' first.
    ''' </summary>
    Public Sub Fill_Drivers(ByVal c As iCombo)
        Try
            c.cb.DataSource = DSCommonInfo.Tables("Driver")
            c.cb.ValueMember = "DriverNm"
            c.cb.DisplayMember = "DriverNm"

            If c.cb.Items.Count > 0 Then c.cb.SelectedIndex = 0
        Catch ex As Exception
            ErrorHandler("General", "Fill_Drivers", "", 1, ex)
        End Try
    End Sub

    Public Sub Fill_Drivers(ByVal c As tlDropDown)
        Try
            c.DataSource = DSCommonInfo.Tables("Driver")
            c.ValueMember = "DriverNm"
            c.DisplayMember = "DriverNm"

            If c.Items.Count > 0 Then c.SelectedIndex = 0
        Catch ex As Exception
            ErrorHandler("General", "Fill_Drivers", "", 1, ex)
        End Try
    End Sub

    ''' <summary>
    ''' TradeType has no blank row, so index 0 is the first trade type returned by q_GetTradeTypes.
    ''' </summary>
    Public Sub Fill_TradeTypes(ByVal c As iCombo)
        Try
            c.cb.DataSource = DSCommonInfo.Tables("TradeType")
            c.cb.ValueMember = "TradeType"
            c.cb.DisplayMember = "TradeType"

            If c.cb.Items.Count > 0 Then c.cb.SelectedIndex = 0
        Catch ex As Exception
            ErrorHandler("General", "Fill_TradeTypes", "", 1, ex)
        End Try
    End Sub

    Public Sub Fill_TradeTypes(ByVal c As tlDropDown)
        Try
            c.DataSource = DSCommonInfo.Tables("TradeType")
            c.ValueMember = "TradeType"
            c.DisplayMember = "TradeType"

            If c.Items.Count > 0 Then c.SelectedIndex = 0
        Catch ex As Exception
            ErrorHandler("General", "Fill_TradeTypes", "", 1, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Index 0 is the single-space row that Setup_EquipmentTypes places first.
    ''' </summary>
    Public Sub Fill_EquipmentTypes(ByVal c As iCombo)
        Try
            c.cb.DataSource = DSCommonInfo.Tables("EquipmentType")
            c.cb.ValueMember = "EqType"
            c.cb.DisplayMember = "EqType"

            If c.cb.Items.Count > 0 Then c.cb.SelectedIndex = 0
        Catch ex As Exception
            ErrorHandler("General", "Fill_EquipmentTypes", "", 1, ex)
        End Try
    End Sub

    Public Sub Fill_EquipmentTypes(ByVal c As tlDropDown)
        Try
            c.DataSource = DSCommonInfo.Tables("EquipmentType")
            c.ValueMember = "EqType"
            c.DisplayMember = "EqType"

            If c.Items.Count > 0 Then c.SelectedIndex = 0
        Catch ex As Exception
            ErrorHandler("General", "Fill_EquipmentTypes", "", 1, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Lists counterparties with roles A, D, V or X as a filtered DataView over the current
    ''' Counterparty table. A later Setup_Counterparties builds a new table object, so this list
    ''' only reflects the rebuild if it is called again.
    ''' </summary>
    Public Sub Fill_Carriers(ByVal c As iCombo, _
                             Optional ByVal bAddAll As Boolean = False, _
                             Optional ByVal ExcludeInactive As Boolean = False, _
                             Optional ByVal bAddBlank As Boolean = True)
        Try
            Dim dv = New DataView(DSCommonInfo.Tables("Counterparty"))
            Dim sqlQuery As String

            ' DataView filters bind AND tighter than OR, so each appended OR clause starts a new
            ' alternative that shares only the clauses after it. With the defaults, the filter
            ' reads (base AND NOT LIKE '(%' AND <> '(All)') OR ([CompanyNm] = ' ' AND [CpID] <>
            ' '(Route)'), which gives the carriers plus the blank row.
            sqlQuery = "([Role] = 'A' OR [Role] = 'D' OR [Role] = 'V' OR [Role] = 'X') AND [CpID] <> '(INV)' AND [CpID] <> '(PLANT)' AND [CpID] <> '(OTHER)' AND [CpID] <> '{C}'"

            If ExcludeInactive = True Then sqlQuery += " AND [ActiveStatus] = 'A'"
            ' Drops every name starting with "(" from the main group, which includes the "(All)"
            ' and "(Route)" sentinels.
            sqlQuery += " AND [CompanyNm] NOT LIKE '(%'"

            ' With bAddAll, "(All)" becomes its own alternative. With both bAddAll and the blank
            ' allowed, the filter is (carriers) OR [CompanyNm] = '(All)' OR ([CompanyNm] = ' ' AND
            ' [CpID] <> '(Route)').
            If bAddAll = True Then
                sqlQuery += " OR [CompanyNm] = '(All)'"
            Else
                sqlQuery += " AND [CompanyNm] <> '(All)'"
            End If

            ' Recycling mode drops the blank row even when bAddBlank is True; the AND form then
            ' only narrows the main group.
            If bAddBlank = True And GEDOCKRECYCLINGMODE = False Then
                sqlQuery += " OR [CompanyNm] = ' '"
            Else
                sqlQuery += " AND [CompanyNm] <> ' '"
            End If

            sqlQuery += " AND [CpID] <> '(Route)'"

            dv.RowFilter = sqlQuery

            c.cb.ValueMember = "CpID"
            c.cb.ValueMember.Trim()
            c.cb.DisplayMember = "CompanyNm"
            c.cb.DisplayMember.Trim()

            c.cb.DataSource = dv
            ' A DataView without a sort keeps table order, so index 0 is the blank row when it is
            ' allowed, then "(All)", then the carriers.
            c.SelectedIndex = 0
        Catch ex As Exception
            ErrorHandler("General", "Fill_Carriers", "", 1, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Same filter and binding as the iCombo overload, set on the tlDropDown directly.
    ''' </summary>
    Public Sub Fill_Carriers(ByVal c As tlDropDown, _
                             Optional ByVal bAddAll As Boolean = False, _
                             Optional ByVal ExcludeInactive As Boolean = False, _
                             Optional ByVal bAddBlank As Boolean = True)
        Try
            Dim dv = New DataView(DSCommonInfo.Tables("Counterparty"))
            Dim sqlQuery As String

            sqlQuery = "([Role] = 'A' OR [Role] = 'D' OR [Role] = 'V' OR [Role] = 'X') AND [CpID] <> '(INV)' AND [CpID] <> '(PLANT)' AND [CpID] <> '(OTHER)' AND [CpID] <> '{C}'"

            If ExcludeInactive = True Then sqlQuery += " AND [ActiveStatus] = 'A'"
            sqlQuery += " AND [CompanyNm] NOT LIKE '(%'"

            If bAddAll = True Then
                sqlQuery += " OR [CompanyNm] = '(All)'"
            Else
                sqlQuery += " AND [CompanyNm] <> '(All)'"
            End If

            If bAddBlank = True And GEDOCKRECYCLINGMODE = False Then
                sqlQuery += " OR [CompanyNm] = ' '"
            Else
                sqlQuery += " AND [CompanyNm] <> ' '"
            End If

            sqlQuery += " AND [CpID] <> '(Route)'"

            dv.RowFilter = sqlQuery

            c.ValueMember = "CpID"
            c.ValueMember.Trim()
            c.DisplayMember = "CompanyNm"
            c.DisplayMember.Trim()

            c.DataSource = dv
            c.SelectedIndex = 0
        Catch ex As Exception
            ErrorHandler("General", "Fill_Carriers", "", 1, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Lists counterparties with roles A, V, S or P. Unlike the carrier filter, names starting with
    ''' "(" are not excluded, so the sentinels are kept out by the role and CpID tests alone.
    ''' </summary>
    Public Sub Fill_Suppliers(ByVal c As iCombo, _
                              Optional ByVal bAddAll As Boolean = False, _
                              Optional ByVal ExcludeInactive As Boolean = False)
        Try
            Dim dv = New DataView(DSCommonInfo.Tables("Counterparty"))
            Dim sqlQuery As String

            sqlQuery = "([Role] = 'A' OR [Role] = 'V' OR [Role] = 'S' OR [Role] = 'P') AND [CpID] <> '(INV)' AND [CpID] <> '(PLANT)' AND [CpID] <> '(OTHER)' AND [CpID] <> '{C}'"

            If ExcludeInactive = True Then sqlQuery += " AND [ActiveStatus] = 'A'"

            ' Both the blank and "(All)" sentinels have CpID "", so bAddAll admits both. The
            ' filter then reads (base) OR ([CpID] = '' AND [CpID] <> '(Route)').
            If bAddAll = True Then
                sqlQuery += " OR [CpID] = ''"
            Else
                sqlQuery += " AND [CpID] <> ''"
            End If

            sqlQuery += " AND [CpID] <> '(Route)'"

            dv.RowFilter = sqlQuery

            c.cb.ValueMember = "CpID"
            c.cb.DisplayMember = "CompanyNm"

            c.cb.DataSource = dv
            c.SelectedIndex = 0
        Catch ex As Exception
            ErrorHandler("General", "Fill_Suppliers", "", 1, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Adds IncludeRoute to the iCombo version, which admits the "(Route)" sentinel as its own
    ''' alternative. With bAddAll False, the filter is (base AND [CpID] &lt;&gt; '') OR [CpID] =
    ''' '(Route)'.
    ''' </summary>
    Public Sub Fill_Suppliers(ByVal c As tlDropDown, _
                              Optional ByVal bAddAll As Boolean = False, _
                              Optional ByVal ExcludeInactive As Boolean = False, _
                              Optional ByVal IncludeRoute As Boolean = False)
        Try
            Dim dv = New DataView(DSCommonInfo.Tables("Counterparty"))
            Dim sqlQuery As String

            sqlQuery = "([Role] = 'A' OR [Role] = 'V' OR [Role] = 'S' OR [Role] = 'P') AND [CpID] <> '(INV)' AND [CpID] <> '(PLANT)' AND [CpID] <> '(OTHER)' AND [CpID] <> '{C}'"

            If ExcludeInactive = True Then sqlQuery += " AND [ActiveStatus] = 'A'"

            If bAddAll = True Then
                sqlQuery += " OR [CpID] = ''"
            Else
                sqlQuery += " AND [CpID] <> ''"
            End If

            If IncludeRoute = True Then
                sqlQuery += " OR [CpID] = '(Route)'"
            Else
                sqlQuery += " AND [CpID] <> '(Route)'"
            End If

            dv.RowFilter = sqlQuery

            c.ValueMember = "CpID"
            c.DisplayMember = "CompanyNm"

            c.DataSource = dv
            ' Sentinels keep their table order, so index 0 is the blank row when bAddAll is set,
            ' or "(Route)" when only IncludeRoute is set.
            c.SelectedIndex = 0
        Catch ex As Exception
            ErrorHandler("General", "Fill_Suppliers", "", 1, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Lists counterparties with roles A, C, P or X, with the same sentinel handling as the
    ''' tlDropDown Fill_Suppliers.
    ''' </summary>
    Public Sub Fill_Customers(ByVal c As tlDropDown, _
                              Optional ByVal bAddAll As Boolean = False, _
                              Optional ByVal ExcludeInactive As Boolean = False, _
                              Optional ByVal IncludeRoute As Boolean = False)
        Try
            Dim dv = New DataView(DSCommonInfo.Tables("Counterparty"))
            Dim sqlQuery As String

            sqlQuery = "([Role] = 'A' OR [Role] = 'C' OR [Role] = 'P' OR [Role] = 'X') AND [CpID] <> '(INV)' AND [CpID] <> '(PLANT)' AND [CpID] <> '(OTHER)' AND [CpID] <> '{C}'"

            If ExcludeInactive = True Then sqlQuery += " AND [ActiveStatus] = 'A'"

            If bAddAll = True Then
                sqlQuery += " OR [CpID] = ''"
            Else
                sqlQuery += " AND [CpID] <> ''"
            End If

            If IncludeRoute = True Then
                sqlQuery += " OR [CpID] = '(Route)'"
            Else
                sqlQuery += " AND [CpID] <> '(Route)'"
            End If

            dv.RowFilter = sqlQuery

            c.ValueMember = "CpID"
            c.DisplayMember = "CompanyNm"

            c.DataSource = dv
            c.SelectedIndex = 0
        Catch ex As Exception
            ErrorHandler("General", "Fill_Suppliers", "", 1, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Lists the counterparties on one route from q_GetCustomerRoute into a new two-column table
    ''' that does not touch DSCommonInfo. Reader column 1 supplies the shown name and column 0 the
    ''' CpID, both trimmed.
    ''' </summary>
    Public Sub Fill_Suppliers_Route(ByVal c As tlDropDown, _
                              ByVal routeID As String)
        Dim sqlQuery As String
        Dim dr As SqlDataReader
        Dim cmd As SqlCommand
        Dim dt As New DataTable
        Try
            ' Unbinding first means a failure below leaves the control empty instead of showing
            ' the previous route's list.
            c.DataSource = Nothing
            dt.Columns.Add("CompanyNm")
            dt.Columns.Add("CpID")
            ' Uses the second connection cn2, opened and closed around the reader.
            cn2.Open()
            sqlQuery = "EXEC q_GetCustomerRoute @RouteID"
            cmd = New SqlCommand(sqlQuery, cn2)
            ' Concatenating with "" turns a Nothing routeID into an empty string.
            cmd.Parameters.AddWithValue("@RouteID", routeID & "")
            dr = cmd.ExecuteReader()
            While dr.Read
                Dim rw As DataRow = dt.NewRow()
                rw("CompanyNm") = CnvText(dr(1)).Trim
                rw("CpID") = CnvText(dr(0)).Trim
                dt.Rows.Add(rw)
            End While
            dr.Close()
            cn2.Close()

            c.ValueMember = "CpID"
            c.DisplayMember = "CompanyNm"
            c.DataSource = dt

            If c.Items.Count > 0 Then c.SelectedIndex = 0

        Catch ex As Exception
            ErrorHandler("General", "FillLocations", "", 1, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Loads one counterparty's addresses through q_GetAddress, passing 'N' as the second argument.
    ''' A null or empty CpID leaves the control unbound and returns without querying.
    ''' </summary>
    Public Sub Fill_Locations(ByVal CpID As String, ByVal c As iCombo)
        Dim sqlQuery As String
        Dim dr As SqlDataReader
        Dim cmd As SqlCommand

        Dim dt As New DataTable

        Try
            c.cb.DataSource = Nothing

            If String.IsNullOrEmpty(CpID) = True Then Exit Sub

            dt.Columns.Add("Text")
            dt.Columns.Add("Value")

            cn2.Open()

            sqlQuery = "EXEC q_GetAddress @CpID, 'N'"

            cmd = New SqlCommand(sqlQuery, cn2)
            cmd.Parameters.AddWithValue("@CpID", CpID)
            dr = cmd.ExecuteReader()

            While dr.Read
                Dim rw As DataRow = dt.NewRow()
                rw("Text") = CnvText(dr(0)).Trim
                ' Value packs three reader columns into one tab-separated string: column 1 through
                ' CnvNum, then columns 2 and 4 as text. Column 3 is skipped, and only Text is
                ' trimmed. For example, if CnvNum yields 5 and the texts are A and B, Value is
                ' "5", tab, "A", tab, "B", so callers split on vbTab.
                rw("Value") = CnvNum(dr(1)) & vbTab & CnvText(dr(2)) & vbTab & CnvText(dr(4))
                dt.Rows.Add(rw)
            End While

            dr.Close()
            cn2.Close()

            c.cb.ValueMember = "Value"
            c.cb.DisplayMember = "Text"
            c.cb.DataSource = dt

            If c.cb.Items.Count > 0 Then c.cb.SelectedIndex = 0

        Catch ex As Exception
            ErrorHandler("General", "FillLocations", "", 1, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Uses the plain address query when GLIMITACCOUNTS is off or no routeID is given, and the
    ''' route-limited q_GetAddressRoute otherwise. The two branches build Value differently, so
    ''' callers must accept either form.
    ''' </summary>
    Public Sub Fill_Locations(ByVal CpID As String, ByVal c As tlDropDown, _
                              Optional ByVal routeID As String = "")
        Dim sqlQuery As String
        Dim dr As SqlDataReader
        Dim cmd As SqlCommand

        Dim dt As New DataTable

        Dim rw As DataRow

        ' For example, GLIMITACCOUNTS True with routeID "" still takes this first branch.
        If GLIMITACCOUNTS = False Or routeID = "" Then
            Try

                c.DataSource = Nothing

                If String.IsNullOrEmpty(CpID) = True Then Exit Sub

                dt.Columns.Add("Text")
                dt.Columns.Add("Value")

                cn2.Open()

                sqlQuery = "EXEC q_GetAddress @CpID, 'N'"

                cmd = New SqlCommand(sqlQuery, cn2)
                cmd.Parameters.AddWithValue("@CpID", CpID)
                dr = cmd.ExecuteReader()

                While dr.Read
                    rw = dt.NewRow()
                    rw("Text") = CnvText(dr(0)).Trim
                    ' Same tab-separated Value as the iCombo overload.
                    rw("Value") = CnvNum(dr(1)) & vbTab & CnvText(dr(2)) & vbTab & CnvText(dr(4))
                    dt.Rows.Add(rw)
                End While

                dr.Close()
                cn2.Close()

                c.ValueMember = "Value"
                c.DisplayMember = "Text"
                c.DataSource = dt

                If c.Items.Count > 0 Then c.SelectedIndex = 0

            Catch ex As Exception
                ErrorHandler("General", "FillLocations", "", 1, ex)
            End Try
        Else
            Try

                c.DataSource = Nothing

                If String.IsNullOrEmpty(CpID) = True Then Exit Sub

                dt.Columns.Add("Text")
                dt.Columns.Add("Value")

                cn2.Open()

                ' Route branch: addresses are limited to those the procedure returns for this
                ' route and CpID.
                sqlQuery = "EXEC q_GetAddressRoute @RouteID, @CpID"

                cmd = New SqlCommand(sqlQuery, cn2)
                cmd.Parameters.AddWithValue("@RouteID", routeID & "")
                cmd.Parameters.AddWithValue("@CpID", CpID)
                dr = cmd.ExecuteReader()

                While dr.Read
                    rw = dt.NewRow()
                    ' Here Text comes from column 1, and Value is column 0 trimmed as a single
                    ' field with no tabs, unlike the packed value in the first branch.
                    rw("Text") = CnvText(dr(1)).Trim
                    rw("Value") = CnvText(dr(0)).Trim
                    dt.Rows.Add(rw)
                End While

                dr.Close()
                cn2.Close()

                c.ValueMember = "Value"
                c.DisplayMember = "Text"
                c.DataSource = dt

                If c.Items.Count > 0 Then c.SelectedIndex = 0
            Catch ex As Exception
                ErrorHandler("General", "FillLocations", "", 1, ex)
            End Try
        End If

    End Sub


End Module
