' Lookup helpers shared by the forms. They select counterparties in combo boxes, adding and
' locking an entry for an ID that is missing from the list, and read single values (account codes,
' CRV prices, company IDs, warehouses, the open accounting period) from SQL Server through the
' shared connections cn and cn2. Each database helper opens its shared connection itself and
' closes it before returning on the normal path, so the connection must be closed when the helper
' is called; SqlConnection.Open throws on an already open connection. Multi-part results come back
' as tab- or pipe-delimited strings that callers split by position. Failures go to ErrorHandler,
' and the function keeps whatever default it had already set.
Option Strict Off
Option Explicit On

Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinDataSource

Partial Module PublicFunctions

    ''' <summary>
    ''' Late binding (Option Strict Off) lets c be any combo exposing Items, SelectedIndex and
    ''' Enabled. Returns True only when the ID was missing and had to be added. In that case the
    ''' combo is disabled, which locks the added entry in place. When the ID is found, the existing
    ''' item is selected and the combo is left enabled.
    ''' </summary>
    Public Function Find_InactiveCounterpartyShip(c As Object, CpID As String) As Boolean
        'Searches a combo for specified Ship To counterparty data value. If found, it is highlighted. 
        '   If not found, An entry for the Counterparty is automatically added to the combo and highlighted

        On Error GoTo Err_Renamed

        Find_InactiveCounterpartyShip = False
        ' A blank ID returns False and changes neither the selection nor Enabled.
        If CpID = "" Then Exit Function

        Dim FindIdx As Integer = Find_ComboDataValue(c, CpID)

        ' A result of -1 from the search is treated as "not in the list".
        If FindIdx = -1 Then
            Dim CpNm As String

            CpNm = GetSupplierName(CpID)
            ' Adds a data-value/display-text pair. The display name comes from the in-memory
            ' Counterparty table and can be blank when the ID is not there.
            c.Items.Add(CpID, CpNm)
            ' The index is searched again instead of assumed, so selection works wherever Add
            ' placed the new item.
            c.SelectedIndex = Find_ComboDataValue(c, CpID)
            Find_InactiveCounterpartyShip = True
        Else
            c.SelectedIndex = FindIdx
        End If

        ' Example: a found ID gives result False, so Enabled is True; an added ID gives result
        ' True, so the combo is disabled.
        c.Enabled = Not Find_InactiveCounterpartyShip
        Exit Function
' On an error the function returns the result reached so far, which is False unless the item was
' already added.
Err_Renamed:
        ErrorHandler("LocalFunctions", "Find_ActiveCounterparty", Err.Description, Err.Number, Nothing)

    End Function


    ''' <summary>
    ''' Same flow as the Ship variant, but for combos whose items are plain strings holding the name
    ''' and the ID as tab-delimited text. The ID is matched on field 2.
    ''' </summary>
    Public Function Find_InactiveCounterparty(c As Object, CpID As String) As Boolean
        'Searches a combo for specified Ship To counterparty data value. If found, it is highlighted. 
        '   If not found, An entry for the Counterparty is automatically added to the combo and highlighted

        On Error GoTo Err_Renamed
        Dim VndNm As String

        Find_InactiveCounterparty = False
        If CpID = "" Then Exit Function

        Dim FindIdx As Integer = Find_ComboDataField(c, CpID, 2)

        If FindIdx = -1 Then
            VndNm = GetSupplierName(CpID)
            ' Builds an item shaped like the others: name, 90 spaces, a tab, then the ID. Example:
            ' "Acme" & Space(90) & vbTab & "C100" puts "C100" in tab field 2, where the searches
            ' look for it.
            c.Items.Add(VndNm & Space(90) & vbTab & CpID)
            c.SelectedIndex = Find_ComboField(c, CpID, 2)
            Find_InactiveCounterparty = True
        Else
            c.SelectedIndex = FindIdx
        End If

        c.Enabled = Not Find_InactiveCounterparty
        Exit Function
Err_Renamed:
        ErrorHandler("LocalFunctions", "Find_ActiveCounterparty", Err.Description, Err.Number, Nothing)

    End Function

    ''' <summary>
    ''' Data-value variant that trims the ID first, so " C100 " and "C100" match the same item. A
    ''' missing ID is added as a value/name pair, and the combo is then disabled.
    ''' </summary>
    Public Function Find_InactiveCPDataValue(c As Object, CpID As String) As Boolean
        'Searches a combo for specified Ship To counterparty data value. If found, it is highlighted. 
        '   If not found, An entry for the Counterparty is automatically added to the combo and highlighted

        On Error GoTo Err_Renamed
        Dim VndNm As String

        Find_InactiveCPDataValue = False
        CpID = Trim(CpID)
        If CpID = "" Then Exit Function

        Dim FindIdx As Integer = Find_ComboDataField(c, CpID, 2)

        If FindIdx = -1 Then
            VndNm = GetSupplierName(CpID)
            c.items.add(CpID, VndNm)
            c.SelectedIndex = Find_ComboDataField(c, CpID, 2)
            Find_InactiveCPDataValue = True
        Else
            c.SelectedIndex = FindIdx
        End If

        c.Enabled = Not Find_InactiveCPDataValue
        Exit Function
Err_Renamed:
        ErrorHandler("LocalFunctions", "Find_InactiveCPDataValue", Err.Description, Err.Number, Nothing)

    End Function

    ''' <summary>
    ''' Returns account code, number and description joined by tabs, e.g. "A1" &amp; vbTab &amp;
    ''' "500" &amp; vbTab &amp; "Freight". When the procedure returns no row, the result is two tabs
    ''' with empty fields. When an exception occurs, the result is "".
    ''' </summary>
    Function GetBWCpExpAC(Key As String) As String
        Dim RetStr As String = ""
        Dim sSQL As String
        Dim AcctCode As String = ""
        Dim AcctNo As String = ""
        Dim AcctDesc As String = ""
        Dim objCmd As SqlClient.SqlCommand
        Dim dbReader As SqlClient.SqlDataReader

        Try
            sSQL = "EXEC q_GetBWCpExpAC @Key"
            objCmd = New SqlClient.SqlCommand(sSQL, cn2)
            ' A Nothing key is sent as an empty string, so the parameter always carries a value.
            objCmd.Parameters.AddWithValue("@Key", If(Key, ""))

            cn2.Open()

            dbReader = objCmd.ExecuteReader

            'Returns exactly one row
            If dbReader.Read Then
                AcctCode = CnvText(dbReader.Item(0))
                AcctNo = CnvText(dbReader.Item(1))
                AcctDesc = CnvText(dbReader.Item(2))
            End If

            dbReader.Close()
            dbReader = Nothing
            objCmd = Nothing
            cn2.Close()

            ' The string is built after the connection is closed, so even the no-row case gives
            ' three fields to split.
            RetStr = AcctCode & vbTab & AcctNo & vbTab & AcctDesc

        Catch ex As Exception
            ErrorHandler("LocalFunctions", "GetBWCpExpAC", Err.Description, Err.Number, Nothing)
        End Try
        Return RetStr
    End Function

    ''' <summary>
    ''' Result is Object. It is set to "" first, so no matching row or an error both leave "".
    ''' </summary>
    Function GetGLFreightAcct() As Object
        Dim sSQL As String
        Dim objCmd As SqlClient.SqlCommand
        Dim dbReader As SqlClient.SqlDataReader

        Try
            GetGLFreightAcct = ""
            ' TOP 1 without ORDER BY returns one FREIGHT account; when several exist, which one
            ' comes back is not fixed.
            sSQL = "SELECT Top 1 GLAcct FROM GLAccount WHERE Cat='FREIGHT'"
            objCmd = New SqlClient.SqlCommand(sSQL, cn)

            cn.Open()

            dbReader = objCmd.ExecuteReader

            If dbReader.Read Then
                GetGLFreightAcct = CnvText(dbReader.Item("GLAcct"))
            End If

            dbReader.Close()
            dbReader = Nothing
            objCmd = Nothing
            cn.Close()
        Catch ex As Exception
            dbReader = Nothing
            objCmd = Nothing
            ErrorHandler("LocalFunctions", "GetGLFreightAcct", Err.Description, Err.Number, Nothing)
        End Try
    End Function

    ''' <summary>
    ''' The string uses the OLE DB provider format, unlike the SqlClient connections cn and cn2.
    ''' Each part is read with GetSetting from the "eDock"/"Connection" section, and the stored
    ''' password is passed through DeCrypt before it is placed in the string.
    ''' </summary>
    Function GetReportConnection() As String
        'Builds the report connection string from the saved eDock connection settings

        Return "Provider=SQLOLEDB;Data Source=" & GetSetting("eDock", "Connection", "ServerNm", "") & _
                ";Initial Catalog=" & GetSetting("eDock", "Connection", "DatabaseNm", "") & _
                ";User ID=" & GetSetting("eDock", "Connection", "UserNm", "valnefenuser") & ";Password=" & DeCrypt(GetSetting("eDock", "Connection", "Password", ""), "ENCRYPTION_KEY_PLACEHOLDER")

    End Function

    ''' <summary>
    ''' Reads two result sets. The first gives product price/UOM and certificate price/UOM. The
    ''' optional second gives the contract price/UOM. The result is six pipe-separated fields, e.g.
    ''' "0.5|LBS|0.1|LBS|0.45|LBS".
    ''' </summary>
    Public Function GetCRVProductPrice(GradeID As String, CRVCertType As String) As String
        Dim sSQL As String
        ' Default returned when the first result set is empty or an error occurs.
        Dim Product_Price_Str As String = "|LBS"
        Dim Product_Price As Double
        Dim Product_UOM As String
        Dim Certificate_Price As Double
        Dim Certificate_UOM As String
        Dim Contract_Price As Double
        Dim Contract_UOM As String
        Dim objCmd As SqlClient.SqlCommand
        Dim dbReader As SqlClient.SqlDataReader

        Try
            sSQL = "EXEC q_GetCRVProductPrice @GradeID, @CRVCertType"
            objCmd = New SqlClient.SqlCommand(sSQL, cn2)
            objCmd.Parameters.AddWithValue("@GradeID", If(GradeID, ""))
            objCmd.Parameters.AddWithValue("@CRVCertType", If(CRVCertType, ""))

            cn2.Open()

            dbReader = objCmd.ExecuteReader

            If dbReader.Read Then
                Product_Price = CnvNum(dbReader.Item(0))
                Product_UOM = CnvUOM_Names(CnvText(dbReader.Item(1)))
                Certificate_Price = CnvNum(dbReader.Item(2))
                Certificate_UOM = CnvUOM_Names(CnvText(dbReader.Item(3)))
                ' Moves to the second result set. The contract values are read only if it has a
                ' row.
                dbReader.NextResult()
                If dbReader.Read Then
                    Contract_Price = CnvNum(dbReader.Item(0))
                    Contract_UOM = CnvUOM_Names(CnvText(dbReader.Item(1)))
                Else
                    ' With no contract row, the contract price is 0 and takes the product's UOM,
                    ' so the six-field layout is kept.
                    Contract_Price = 0
                    Contract_UOM = Product_UOM
                End If
                Product_Price_Str = Product_Price & "|" & Product_UOM & "|" & Certificate_Price & "|" & Certificate_UOM & "|" & Contract_Price & "|" & Contract_UOM
            End If

            dbReader.Close()
            dbReader = Nothing
            objCmd = Nothing
            cn2.Close()
        Catch ex As Exception
            dbReader = Nothing
            objCmd = Nothing
            ErrorHandler("LocalFunctions", "GetCRVProductPrice", Err.Description, Err.Number, Nothing)
        End Try
        Return Product_Price_Str
    End Function

    ''' <summary>
    ''' Returns "PurchCredit|CategoryAcct" from the procedure's first row.
    ''' </summary>
    Public Function GetCRVGLAcct() As String
        Dim sSQL As String
        ' The default "|" still splits into two (empty) fields when there is no row or an error
        ' occurs.
        Dim Product_Price_Str As String = "|"
        Dim PurchCredit As String
        Dim CategoryAcct As String
        Dim objCmd As SqlClient.SqlCommand
        Dim dbReader As SqlClient.SqlDataReader

        Try
            ' The command text is only the procedure name. SQL Server runs a batch that consists
            ' of just a procedure name as a call to that procedure.
            sSQL = "q_GetCRVGLAcct"
            objCmd = New SqlClient.SqlCommand(sSQL, cn)

            cn.Open()

            dbReader = objCmd.ExecuteReader

            If dbReader.Read Then
                PurchCredit = CnvText(dbReader.Item(0))
                CategoryAcct = CnvText(dbReader.Item(1))
                Product_Price_Str = PurchCredit & "|" & CategoryAcct
            End If

            dbReader.Close()
            dbReader = Nothing
            objCmd = Nothing
            cn.Close()
        Catch ex As Exception
            dbReader = Nothing
            objCmd = Nothing
            ErrorHandler("LocalFunctions", "GetCRVGLAcct", Err.Description, Err.Number, Nothing)
        End Try
        Return Product_Price_Str
    End Function

    ''' <summary>
    ''' Overload keyed by dispatch number; the string overload below reads BuySell instead.
    ''' </summary>
    Function GetCOID(DispatchID As Integer) As String
        GetCOID = New String("")

        'get the Company ID from the Dispatch
        Dim da As New SqlClient.SqlCommand("SELECT Top 1 COID FROM Dispatch WHERE DispatchID = '" & DispatchID.ToString & "'", cn)

        Try
            cn.Open()
            ' ExecuteScalar returns Nothing when no Dispatch row matches, so ToString throws and
            ' the Catch returns "". A row whose COID is NULL yields DBNull, whose text is "", and
            ' that becomes "00" on the next line.
            GetCOID = da.ExecuteScalar.ToString
            If GetCOID = "" Then GetCOID = "00"
            da = Nothing

            cn.Close()
            Return GetCOID
        Catch ex As Exception
            da = Nothing
            ' Unlike most helpers here, this one also closes cn in the error path, so later calls
            ' can open it again.
            cn.Close()
            MsgBox(ex.Source & " ----- " & ex.Message)
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Same logic as the dispatch overload, looked up by Buy/Sell number: "" when no row, "00" for
    ''' a blank COID.
    ''' </summary>
    Function GetCOID(BuySellNo As String) As String
        GetCOID = New String("")

        'get the Company ID from the Buy/Sell
        Dim da As New SqlClient.SqlCommand("SELECT Top 1 COID FROM BuySell WHERE BuySellNo = @BuySellNo", cn)
        da.Parameters.AddWithValue("@BuySellNo", If(BuySellNo, ""))

        Try
            cn.Open()
            GetCOID = da.ExecuteScalar.ToString
            If GetCOID = "" Then GetCOID = "00"
            da = Nothing

            cn.Close()
            Return GetCOID
        Catch ex As Exception
            da = Nothing
            cn.Close()
            MsgBox(ex.Source & " ----- " & ex.Message)
            Return ""
        End Try
    End Function

    'Returns the specified Counterparty Name from the DSCommonInfo
    Function GetSupplierName(CpID As String)
        On Error GoTo Err_Renamed

        ' The result is Object because the function has no As clause. It reads the preloaded
        ' DSCommonInfo data set, not the database, and returns "" for a blank ID or no match.
        GetSupplierName = ""
        If Trim(CpID) = "" Then Exit Function

        Dim dv As New DataView(DSCommonInfo.Tables("Counterparty"))
        dv.RowFilter = "[CpID] = '" & CpID & "'"
        If dv.Count > 0 Then
            ' Takes the first matching row's CompanyNm, trimmed.
            GetSupplierName = dv.Item(0).Item("CompanyNm").ToString.Trim
        Else
            Exit Function
        End If
        Exit Function

Err_Renamed:
        ErrorHandler("LocalFunctions", "GetSupplierName", Err.Description, Err.Number, Nothing)
    End Function

    ''' <summary>
    ''' Returns "CompanyNm" &amp; vbTab &amp; "value" for the user. The LEFT JOINs keep the user row
    ''' even when there is no default warehouse counterparty and no 'Admin' permission row; in those
    ''' cases the joined columns are NULL. The result is Object and defaults to "".
    ''' </summary>
    Function GetUserDefaultWhse(UserID As String) As Object
        Dim sSQL As String
        Dim objCmd As SqlClient.SqlCommand
        Dim dbReader As SqlClient.SqlDataReader

        Try
            GetUserDefaultWhse = ""
            sSQL = "SELECT CompanyNm, value FROM UserDef LEFT JOIN Counterparty ON Userdef.DefaultWhseID = Counterparty.CpID LEFT JOIN UserPermissions on userpermissions.userid = UserDef.UserID and permission = 'Admin' WHERE userdef.UserID = @UserID"
            objCmd = New SqlClient.SqlCommand(sSQL, cn)
            objCmd.Parameters.AddWithValue("@UserID", If(UserID, ""))

            cn.Open()

            dbReader = objCmd.ExecuteReader

            If dbReader.Read Then
                GetUserDefaultWhse = CnvText(dbReader.Item(0)) & vbTab & CnvText(dbReader.Item(1))
            End If

            dbReader.Close()
            dbReader = Nothing
            objCmd = Nothing
            cn.Close()

        Catch ex As Exception
            dbReader = Nothing
            objCmd = Nothing
            ErrorHandler("LocalFunctions", "GetUserDefaultWhse", Err.Description, Err.Number, Nothing)
        End Try
    End Function

    ''' <summary>
    ''' Maps a warehouse ID to its address Type through the Address rows whose CpID is '(INV)'.
    ''' GetWarehouseCPID does the reverse lookup. Returns "" when there is no row.
    ''' </summary>
    Public Function GetWarehouseAddrType(CpID As String) As String
        Dim sSQL As String
        Dim objCmd As SqlClient.SqlCommand
        Dim dbReader As SqlClient.SqlDataReader

        Try
            GetWarehouseAddrType = ""
            sSQL = "SELECT TYPE FROM Address WITH (NOLOCK) WHERE CpID = '(INV)' AND WAREHOUSEID = @CpID"
            objCmd = New SqlClient.SqlCommand(sSQL, cn2)
            objCmd.Parameters.AddWithValue("@CpID", If(CpID, ""))

            cn2.Open()

            dbReader = objCmd.ExecuteReader

            'Returns exactly one row
            If dbReader.Read Then
                GetWarehouseAddrType = CnvText(dbReader.Item(0))
            End If

            dbReader.Close()
            dbReader = Nothing
            objCmd = Nothing
            cn2.Close()
        Catch ex As Exception
            dbReader = Nothing
            objCmd = Nothing
            ErrorHandler("LocalFunctions", "GetWarehouseCPID", Err.Description, Err.Number, Nothing)
        End Try
    End Function


    ''' <summary>
    ''' Reverse of GetWarehouseAddrType: finds the WarehouseID for an '(INV)' address Type. Returns
    ''' "" when nothing matches.
    ''' </summary>
    Public Function GetWarehouseCPID(AddressType As String) As String
        Dim sSQL As String
        Dim objCmd As SqlClient.SqlCommand
        Dim dbReader As SqlClient.SqlDataReader

        Try
            GetWarehouseCPID = ""
            ' Example: "'DOCK''S'" loses its leading quote, giving "DOCK''S'", then its trailing
            ' quote, giving "DOCK''S". Doubled quotes are then collapsed, giving "DOCK'S", before
            ' the value is passed as a parameter.
            If Mid(AddressType, 1, 1) = "'" Then
                'Accept an address type passed as a quoted literal
                AddressType = Mid(AddressType, 2)
                If Len(AddressType) > 0 AndAlso Mid(AddressType, Len(AddressType), 1) = "'" Then AddressType = Mid(AddressType, 1, Len(AddressType) - 1)
                AddressType = AddressType.Replace("''", "'")
            End If
            sSQL = "SELECT WarehouseID FROM Address WITH (NOLOCK) WHERE CpID = '(INV)' AND ADDRESS.Type = @AddressType"
            objCmd = New SqlClient.SqlCommand(sSQL, cn2)
            objCmd.Parameters.AddWithValue("@AddressType", If(AddressType, ""))

            cn2.Open()

            dbReader = objCmd.ExecuteReader

            'Returns exactly one row
            If dbReader.Read Then
                GetWarehouseCPID = CnvText(dbReader.Item(0))
            End If

            dbReader.Close()
            dbReader = Nothing
            objCmd = Nothing
            cn2.Close()
        Catch ex As Exception
            dbReader = Nothing
            objCmd = Nothing
            ErrorHandler("LocalFunctions", "GetWarehouseCPID", Err.Description, Err.Number, Nothing)
        End Try
    End Function

    'Called from the Buy/Sell and Dispatch forms.
    '   1. Returns the current, open accounting period from the SysSettings table.
    '   2. If the period is closed False is returned, else True is returned
    Public Function InOpenPeriod(Dt) As Boolean
        Dim objCmd As SqlClient.SqlCommand
        Dim dbReader As SqlClient.SqlDataReader

        ' True is the default. It is kept when the procedure returns no rows, when the period
        ' value is blank, and when an exception is caught.
        InOpenPeriod = True

        Try
            'Convert the input date into a proper date/time variable
            Dim TransDt As Date = DateValue(Dt)

            objCmd = New SqlClient.SqlCommand("q_GetOpenPeriod", cn)
            cn.Open()

            dbReader = objCmd.ExecuteReader

            ' No period row means no restriction, so the function returns True.
            If Not dbReader.HasRows Then
                dbReader.Close()
                dbReader = Nothing
                objCmd = Nothing
                cn.Close()
                Exit Function
            End If

            dbReader.Read()

            'Get the last closed date and convert to a proper date/time variable
            Dim OpenPeriod As String

            OpenPeriod = CnvText(dbReader.Item(0))
            If OpenPeriod = "" Then
                cn.Close()
                Exit Function
            End If

            'If the Transaction Date is before the last closed date
            If TransDt < DateValue(OpenPeriod) Then

                ' Admin users (GADMIN) get a Yes/No warning, and answering No returns False. Other
                ' users only see a notice and always get False.
                If GADMIN Then
                    If MsgBox("WARNING" & vbCrLf & _
                              "You are posting a transaction to a currently closed period." & vbCrLf & _
                              "The current open period is " & Format(DateValue(OpenPeriod), "MMMM yyyy") & vbCrLf & vbCrLf & _
                              "Proceed?", MsgBoxStyle.Information + MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                        InOpenPeriod = False
                    End If
                Else
                    MsgBox("NOTICE" & vbCrLf & _
                           "You are posting a transaction to a currently closed period." & vbCrLf & _
                           "The current open period is " & Format(DateValue(OpenPeriod), "MMMM yyyy") & vbCrLf & vbCrLf & _
                           "Transaction cancelled; No changes will be saved.", MsgBoxStyle.Exclamation)
                    InOpenPeriod = False
                End If
            End If

            dbReader.Close()
            dbReader = Nothing
            objCmd = Nothing
            cn.Close()
        Catch ex As Exception
            dbReader = Nothing
            objCmd = Nothing
            ErrorHandler("LocalFunctions", "InOpenPeriod", Err.Description, Err.Number, Nothing)
        End Try
    End Function

    'clears the account combo number and description
    Public Function RemoveAccount(c) As Boolean
        ' The number is taken from tab field 2 of the displayed text, which is the "name, padding,
        ' tab, ID" layout built by Find_InactiveCounterparty.
        Dim RemNum As String = GetField(c.Text, 2, vbTab).Trim
        Dim RemIdx As Integer = Find_ComboField(c, RemNum, 2)

        If RemIdx <> -1 Then c.Items.Remove(RemIdx)

        c.Enabled = True
        ' In a single-line If, both statements after Then depend on the condition. When items
        ' remain, the selection passes through index 0 and ends at -1, with nothing selected.
        If c.Items.Count > 0 Then c.SelectedIndex = 0 : c.SelectedIndex = -1

    End Function

    Public Function RemoveAccountDataValue(c) As Boolean
        ' An item must be selected, because DataValue is read from SelectedItem.
        Dim RemStr As String = c.SelectedItem.DataValue
        ' The selected item's data value is searched again and that index is removed. The combo is
        ' re-enabled, undoing the lock set by the Find_Inactive functions.
        Dim RemIdx As Integer = Find_ComboDataField(c, RemStr, 2)

        If RemIdx <> -1 Then c.Items.Remove(RemIdx)

        c.Enabled = True
        If c.Items.Count > 0 Then c.SelectedIndex = 0 : c.SelectedIndex = -1

    End Function

    ''' <summary>
    ''' Returns the first column of the procedure's first row. It gives "" when there is no row or
    ''' an exception occurs, and errors are logged with number -1.
    ''' </summary>
    Function GetCompanyName(COID As String) As String

        GetCompanyName = ""
        Try

            Dim da As New SqlClient.SqlCommand("EXEC q_GetCompanyNm @COID", cn)
            da.Parameters.AddWithValue("@COID", If(COID, ""))
            cn.Open()

            'Get the current COMPANY record 
            Dim DR As SqlClient.SqlDataReader = da.ExecuteReader
            If DR.Read Then GetCompanyName = CnvText(DR.Item(0))

            da = Nothing
            DR = Nothing
            cn.Close()

        Catch ex As Exception
            ErrorHandler("PublicFunctions", "GetCompanyName", ex.Message.ToString, -1, Nothing)
        End Try
    End Function

End Module
