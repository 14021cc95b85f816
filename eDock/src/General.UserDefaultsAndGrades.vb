' Loads the signed-in user's department, warehouse and permission defaults from SQL Server, logs
' user events through a stored procedure, fills grade lists from the in-memory Grade_Array or from
' a PO's contract grades, and draws new lot numbers. Every database method opens the shared
' connection cn (or cn2 for lot numbers) just before running its command and closes it afterwards,
' so the connection must already be closed when one is called. Results come back as tab-delimited
' strings or through globals such as GDEFTRADETYPE and GDEFAULTWAREHOUSE. Errors go to
' ErrorHandler and are not rethrown, so callers get the initial return value ("", False or
' Nothing).
Option Explicit On

Imports Telerik.WinControls.UI
Imports Infragistics.Win
Imports System.Data.SqlClient


Partial Module General

    ''' <summary>
    ''' Returns the user's default department and its lock flag as "dept&lt;TAB&gt;flag", e.g. a
    ''' department "D1" that is locked gives "D1" &amp; vbTab &amp; "1". As a side effect it sets
    ''' GDEFTRADETYPE, and in the second branch also GDEFAULTWAREHOUSE, GWAREHOUSENM and
    ''' GWHSELOCKED.
    ''' </summary>
    Public Function GetUserDefaultDept() As String

        Dim strSQL As String
        Dim cmd As SqlCommand
        Dim dr As SqlDataReader
        Dim strDept As String = ""
        Dim strDeptLocked As String = ""
        Dim strWhseLocked As String = ""
        Dim strTradeType As String

        GetUserDefaultDept = ""

        Try
            'Get the User defined department
            If Not GHASSECURITYCHANGES Then
                ' When GHASSECURITYCHANGES is False, one joined query reads department, lock flag
                ' and trade type together; the inner join returns no rows for a user with no
                ' UserPermissions rows.
                strSQL = "SELECT DefDept, DeptLocked, DefaultTradeType FROM UserDef inner join userpermissions on userdef.userid = userpermissions.userid WHERE userdef.UserID = @UserID"
                cmd = New SqlCommand(strSQL, cn)
                cmd.Parameters.AddWithValue("@UserID", If(GUSERID, ""))

                cn.Open()
                dr = cmd.ExecuteReader()

                ' Each row overwrites the previous values, so the last row wins; with no rows both
                ' strings stay "" and the function returns just vbTab.
                Do While dr.Read()

                    strDept = PublicFunctions.CnvText(dr.Item(0))
                    ' CnvBit turns the stored value into a Boolean, so the flag is always reported
                    ' as "1" or "0" here.
                    strDeptLocked = IIf(PublicFunctions.CnvBit(dr.Item(1)), "1", "0")
                    GDEFTRADETYPE = PublicFunctions.CnvText(dr.Item(2))

                Loop

                dr.Close()
                cn.Close()
                dr = Nothing

            Else
                ' When GHASSECURITYCHANGES is True, each value comes from its own scalar query
                ' with its own open and close of cn; only this branch loads the warehouse globals.
                strSQL = "SELECT DefDept FROM UserDef WHERE UserID = @UserID"
                cmd = New SqlCommand(strSQL, cn)
                cmd.Parameters.AddWithValue("@UserID", If(GUSERID, ""))

                cn.Open()
                strDept = PublicFunctions.CnvText(cmd.ExecuteScalar())
                cn.Close()

                ' ExecuteScalar yields Nothing when the user has no UserDef row, so the department
                ' is forced to "" before it is concatenated.
                If strDept = Nothing Then
                    strDept = ""
                End If

                cmd = Nothing

                strSQL = "SELECT DefaultTradeType FROM UserDef WHERE UserID = @UserID"
                cmd = New SqlCommand(strSQL, cn)
                cmd.Parameters.AddWithValue("@UserID", If(GUSERID, ""))

                cn.Open()
                GDEFTRADETYPE = PublicFunctions.CnvText(cmd.ExecuteScalar())
                cn.Close()

                If GDEFTRADETYPE Is Nothing Then
                    strDept = ""
                End If

                cmd = Nothing

                strSQL = "SELECT [Value] FROM UserPermissions WHERE [Permission] = 'DeptLocked' AND UserID = @UserID"
                cmd = New SqlCommand(strSQL, cn)
                cmd.Parameters.AddWithValue("@UserID", If(GUSERID, ""))

                cn.Open()
                strDeptLocked = PublicFunctions.CnvText(cmd.ExecuteScalar())
                cn.Close()

                ' A user with no DeptLocked permission row is treated as unlocked ("0") before the
                ' value is normalised to "1" or "0".
                If strDeptLocked = Nothing Then
                    strDeptLocked = "0"
                End If

                strDeptLocked = IIf(PublicFunctions.CnvBit(strDeptLocked), "1", "0")

                cmd = Nothing

                strSQL = "SELECT DefaultWhseID FROM UserDef where userid = @UserID"
                cmd = New SqlCommand(strSQL, cn)
                cmd.Parameters.AddWithValue("@UserID", If(GUSERID, ""))

                cn.Open()
                GDEFAULTWAREHOUSE = PublicFunctions.CnvText(cmd.ExecuteScalar())
                cn.Close()

                If GDEFAULTWAREHOUSE = Nothing Then
                    GDEFAULTWAREHOUSE = ""
                End If

                cmd = Nothing

                'Get the warehouse name
                strSQL = "SELECT [Type] FROM [Address] where WarehouseID = @WarehouseID"
                ' The warehouse name is taken from the Type column of Address for the default
                ' warehouse ID; when no default is set the lookup runs with "" and normally finds
                ' nothing.
                cmd = New SqlCommand(strSQL, cn)
                cmd.Parameters.AddWithValue("@WarehouseID", GDEFAULTWAREHOUSE)

                cn.Open()
                GWAREHOUSENM = PublicFunctions.CnvText(cmd.ExecuteScalar())
                cn.Close()

                If GWAREHOUSENM = Nothing Then
                    GWAREHOUSENM = ""
                End If

                cmd = Nothing

                strSQL = "SELECT [Value] FROM UserPermissions WHERE [Permission] = 'WhseLocked' AND UserID = @UserID"
                cmd = New SqlCommand(strSQL, cn)
                cmd.Parameters.AddWithValue("@UserID", If(GUSERID, ""))

                cn.Open()
                strWhseLocked = PublicFunctions.CnvText(cmd.ExecuteScalar())
                cn.Close()

                If strWhseLocked = Nothing Then
                    strWhseLocked = "0"
                End If

                ' The warehouse lock is stored only in the global as "1" or "0"; it is not part of
                ' the returned string.
                GWHSELOCKED = IIf(PublicFunctions.CnvBit(strWhseLocked), "1", "0")

                cmd = Nothing

            End If

            ' Callers split on vbTab: index 0 is the department and index 1 is the lock flag.
            GetUserDefaultDept = strDept & vbTab & strDeptLocked

        Catch ex As Exception
            ' On any failure the function still returns "", the value set at its start.
            ErrorHandler("General", "GetUserDefaultDept", Err.Description, Err.Number, Nothing)
        End Try

    End Function

    ''' <summary>
    ''' Returns five tab-separated permission values: DeptLocked, DispGrade, the perform flag,
    ''' PerformShipping and WhseLocked. They are read from the user's own permissions when the user
    ''' has security group 0 and from the group's permissions otherwise.
    ''' </summary>
    Public Function GetUserDefaultSecurityGroup() As String

        Dim strSQL As String = ""
        Dim strSecurityGroup As String = ""
        Dim cmd As SqlCommand
        Dim dr As SqlDataReader
        Dim strDept As String = ""
        Dim strDeptLocked As String = ""
        Dim strWhseLocked As String = ""
        Dim strTradeType As String = ""
        Dim strRead As String = ""
        Dim strGradeDisplay As String = ""
        Dim strPerformDisplay As String = ""

        GetUserDefaultSecurityGroup = ""

        Try
            Dim tmp As Integer = 0
            Dim oneTime As Boolean
            strSQL = "SELECT SecurityGroupID FROM USERDEF where userid = @UserID"
            cmd = New SqlCommand(strSQL, cn)
            cmd.Parameters.AddWithValue("@UserID", If(GUSERID, ""))

            cn.Open()
            strSecurityGroup = PublicFunctions.CnvText(cmd.ExecuteScalar())
            cn.Close()

            ' Group ID 0 means the user has no security group, so per-user rows in UserPermissions
            ' are used instead of GROUPPERMISSIONS.
            If CDbl(strSecurityGroup) = 0 Or strSecurityGroup Is Nothing Then
                strSQL = "select * from UserPermissions " &
                            "WHERE UserID = @UserID " &
                            "and (Permission = 'DeptLocked' OR Permission = 'DispGrade' OR Permission = 'DispPerform' OR Permission = 'PerformShipping' OR Permission = 'DoReceiving'  OR Permission = 'WhseLocked')"
                cmd = New SqlCommand(strSQL, cn)
                cmd.Parameters.AddWithValue("@UserID", If(GUSERID, ""))

                cn.Open()
                dr = cmd.ExecuteReader

                Do While dr.Read()
                    ' Columns are read by position from SELECT *: ordinal 1 is the permission name
                    ' and ordinal 2 its value, so this depends on the table's column order.
                    strRead = Trim(dr(1).ToString)

                    Select Case strRead
                        Case "DeptLocked"
                            strDeptLocked = Trim(dr(2).ToString)
                        Case "DispGrade"
                            strGradeDisplay = Trim(dr(2).ToString)
                        ' DoReceiving takes precedence over DispPerform whatever the row order: if
                        ' it comes first, oneTime makes later DispPerform rows keep its value; if
                        ' it comes later, it overwrites.
                        Case "DoReceiving"
                            strPerformDisplay = Trim(dr(2).ToString)
                            oneTime = True
                        Case "DispPerform"
                            strPerformDisplay = IIf(oneTime = True, strPerformDisplay, Trim(dr(2).ToString))
                        Case "PerformShipping"
                            strTradeType = Trim(dr(2).ToString)
                        Case "WhseLocked"
                            strWhseLocked = Trim(dr(2).ToString)
                    End Select

                Loop
                dr.Close()
                cn.Close()

                ' Only WhseLocked gets a default; any other permission with no row stays "" in the
                ' result.
                If strWhseLocked = "" Then
                    strWhseLocked = "0"
                End If

                ' Example: DeptLocked "1", no DispGrade row, DoReceiving "1", PerformShipping "0"
                ' and no WhseLocked row give "1" & vbTab & "" & vbTab & "1" & vbTab & "0" & vbTab
                ' & "0".
                GetUserDefaultSecurityGroup = strDeptLocked & vbTab & strGradeDisplay & vbTab & strPerformDisplay & vbTab & strTradeType & vbTab & strWhseLocked
                Exit Function
            Else
                cmd = Nothing

                ' Same parsing as the per-user branch, but the rows are looked up by the group ID
                ' read above.
                strSQL = "select * from GROUPPERMISSIONS " &
                            "WHERE GROUPID = @GroupID " &
                            "and (Permission = 'DeptLocked' OR Permission = 'DispGrade' OR Permission = 'DispPerform' OR Permission = 'PerformShipping' OR Permission = 'DoReceiving' OR Permission = 'WhseLocked')"
                cmd = New SqlCommand(strSQL, cn)
                cmd.Parameters.AddWithValue("@GroupID", strSecurityGroup)

                cn.Open()
                dr = cmd.ExecuteReader

                tmp = 0
                ' oneTime is reset so the DoReceiving precedence starts fresh for the group rows.
                oneTime = False
                Do While dr.Read()
                    strRead = Trim(dr(1).ToString)

                    Select Case strRead
                        Case "DeptLocked"
                            strDeptLocked = Trim(dr(2).ToString)
                        Case "DispGrade"
                            strGradeDisplay = Trim(dr(2).ToString)
                        Case "DoReceiving"
                            strPerformDisplay = Trim(dr(2).ToString)
                            oneTime = True
                        Case "DispPerform"
                            strPerformDisplay = IIf(oneTime = True, strPerformDisplay, Trim(dr(2).ToString))
                        Case "PerformShipping"
                            strTradeType = Trim(dr(2).ToString)
                        Case "WhseLocked"
                            strWhseLocked = Trim(dr(2).ToString)
                    End Select

                Loop
                dr.Close()
                cn.Close()

                If strWhseLocked = "" Then
                    strWhseLocked = "0"
                End If

                GetUserDefaultSecurityGroup = strDeptLocked & vbTab & strGradeDisplay & vbTab & strPerformDisplay & vbTab & strTradeType & vbTab & strWhseLocked
                Exit Function
            End If
        Catch ex As Exception
            ErrorHandler("General", "GetUserDefaultDept", Err.Description, Err.Number, Nothing)
        End Try

    End Function


    ''' <summary>
    ''' Writes one audit row through the LogEvent stored procedure, tagging it with the current
    ''' GUSERID and NTUSERNAME; failures are reported but never reach the caller.
    ''' </summary>
    Public Sub LogEvent(ByVal [Object] As String,
                        ByVal ID As String,
                        ByVal EventType As String,
                        ByVal Comment As String,
                        ByVal ObjStatus As String)

        Dim strSQL As String
        Dim cmd As SqlCommand

        Try
            ' The procedure is called as text with positional arguments, so the parameter order
            ' must match the procedure's; the last argument is always the literal 0.
            strSQL = "LogEvent @UserID, @NTUserName, @Object, @ID, @EventType, @Comment, @ObjStatus, 0"

            cmd = New SqlCommand(strSQL, cn)
            ' Each Nothing argument is sent as "" so AddWithValue never receives a null value.
            cmd.Parameters.AddWithValue("@UserID", If(GUSERID, ""))
            cmd.Parameters.AddWithValue("@NTUserName", If(NTUSERNAME, ""))
            cmd.Parameters.AddWithValue("@Object", If([Object], ""))
            cmd.Parameters.AddWithValue("@ID", If(ID, ""))
            cmd.Parameters.AddWithValue("@EventType", If(EventType, ""))
            cmd.Parameters.AddWithValue("@Comment", If(Comment, ""))
            cmd.Parameters.AddWithValue("@ObjStatus", If(ObjStatus, ""))

            cn.Open()
            cmd.ExecuteNonQuery()
            cn.Close()

        Catch ex As Exception
            ErrorHandler("LocalFunctions", "LogEvent", Err.Description, Err.Number, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Appends every entry of Grade_Array to the iCombo's list without clearing what is already
    ''' there.
    ''' </summary>
    Public Sub Fill_Grades(ByVal c As iCombo)

        Dim tmpDesc As String
        Dim tmpGradeID As String
        Dim xx As Long

        Try
            ' The loop runs to Grade_RowCount inclusive, so Grade_RowCount is treated as the last
            ' index, not as a count.
            For xx = 0 To Grade_RowCount
                tmpDesc = Grade_Array(xx).Description
                tmpGradeID = Grade_Array(xx).GradeID

                ' Each item is the description, 200 spaces, a tab, then the grade ID, so callers
                ' get the ID back by splitting the item text on vbTab.
                c.cb.Items.Add(tmpDesc & Space(200) & vbTab & tmpGradeID)
            Next

        Catch ex As Exception
            ErrorHandler("General", "Fill_Grades", Err.Description, Err.Number, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Overload for the Telerik-based dropdown: the grade ID goes in the item's Value instead of
    ''' being appended to the text.
    ''' </summary>
    Public Sub Fill_Grades(ByVal c As tlDropDown)

        Dim tmpDesc As String
        Dim tmpGradeID As String
        Dim xx As Long

        Try
            For xx = 0 To Grade_RowCount
                tmpDesc = Grade_Array(xx).Description.Trim
                tmpGradeID = Grade_Array(xx).GradeID.Trim

                ' The item's text is the trimmed description and its Value is the trimmed grade
                ' ID, so no string splitting is needed to read the selection.
                Dim item As New RadListDataItem(tmpDesc)
                item.Value = tmpGradeID
                c.Items.Add(item)
            Next

        Catch ex As Exception
            ErrorHandler("General", "Fill_Grades", Err.Description, Err.Number, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Builds a "Grades" table with GradeID and GradeName columns from Grade_Array, using the same
    ''' inclusive bound as Fill_Grades.
    ''' </summary>
    Public Function Fill_GradeDataTable() As DataTable

        Dim dt As DataTable = New DataTable("Grades")
        Dim xx As Integer = 0
        Dim tmpDesc As String
        Dim tmpGradeID As String

        Try
            dt.Columns.Add("GradeID")
            dt.Columns.Add("GradeName")

            For xx = 0 To Grade_RowCount
                tmpDesc = Grade_Array(xx).Description
                tmpGradeID = Grade_Array(xx).GradeID

                dt.Rows.Add(New Object() {tmpGradeID.Trim, tmpDesc.Trim})
            Next

            Return dt

        Catch ex As Exception
            ErrorHandler("General", "Fill_GradeDataTable", Err.Description, Err.Number, Nothing)
            ' On failure the caller gets Nothing rather than a partly filled table.
            Fill_GradeDataTable = Nothing
        End Try

    End Function

    ''' <summary>
    ''' Builds a table of the grades on a purchase order's contract from q_GetContractGrades, with
    ''' the display name, pricing fields and a combined DisplayText column.
    ''' </summary>
    Public Function Fill_ContractGradeDataTable(ByVal PONumber As String) As DataTable

        Dim dt As DataTable = New DataTable("Grades")
        Dim cmd As SqlCommand
        Dim dr As SqlDataReader
        Dim tmpGrade As String
        Dim tmpCombinedGrade As String
        Dim tmpBlendID As String
        Dim tmpPOID As String
        Dim tmpUnitType As String
        Dim tmpUnitPrice As String
        Dim tmpUOM As String

        ' Columns are added before the Try, so a blank PONumber returns an empty table that still
        ' has the full schema.
        dt.Columns.Add("GradeID")
        dt.Columns.Add("GradeName")
        dt.Columns.Add("POID")
        dt.Columns.Add("UnitType")
        dt.Columns.Add("Price")
        dt.Columns.Add("PriceUOM")
        dt.Columns.Add("DisplayText")

        Try
            If Trim(PONumber) <> "" Then

                cn.Open()
                ' The procedure's second argument is always passed as an empty string literal.
                cmd = New SqlCommand("q_GetContractGrades @PONumber,''", cn)
                cmd.Parameters.AddWithValue("@PONumber", PONumber)
                dr = cmd.ExecuteReader

                Do While dr.Read

                    ' Result columns are read by position: 0 combined grade, 1 grade, 2 blend ID,
                    ' 3 POID, 4 unit type, 5 unit price, 6 price unit of measure.
                    tmpCombinedGrade = PublicFunctions.CnvText(dr.Item(0)).Trim
                    tmpGrade = PublicFunctions.CnvText(dr.Item(1)).Trim
                    tmpBlendID = PublicFunctions.CnvText(dr.Item(2)).Trim
                    tmpPOID = PublicFunctions.CnvText(dr.Item(3)).Trim
                    tmpUnitType = PublicFunctions.CnvText(dr.Item(4)).Trim
                    tmpUnitPrice = PublicFunctions.CnvText(dr.Item(5)).Trim
                    tmpUOM = PublicFunctions.CnvText(dr.Item(6)).Trim

                    ' GradeName is the blend ID when one exists and the combined grade otherwise,
                    ' and DisplayText appends " | " and the unit name; e.g. blend "" and combined
                    ' grade "G7" give GradeName "G7" and DisplayText "G7 | " plus CnvUnitName's
                    ' text. Here the separator is added even when the unit name is empty.
                    dt.Rows.Add(tmpGrade.Trim, IIf(Trim(tmpBlendID) <> "", tmpBlendID, tmpCombinedGrade).Trim, tmpPOID, tmpUnitType, tmpUnitPrice, tmpUOM, IIf(Trim(tmpBlendID) <> "", tmpBlendID, tmpCombinedGrade) & " | " & PublicFunctions.CnvUnitName(tmpUnitType))

                Loop

                cn.Close()
            End If

            Return dt

        Catch ex As Exception
            ErrorHandler("General", "Fill_ContractGradeDataTable", Err.Description, Err.Number, Nothing)
            Fill_ContractGradeDataTable = Nothing
        End Try

    End Function


    ''' <summary>
    ''' Gets the next lot number from q_GetNextSystemIDXP for the "PlasticLotNo" sequence and
    ''' returns it as text, or "" on failure.
    ''' </summary>
    Public Function GetNewLotNo() As String

        Dim strSQL As String
        Dim cmd As SqlCommand
        Dim pr As SqlParameter

        GetNewLotNo = ""

        Try

            cmd = New SqlCommand
            With cmd
                .CommandText = "q_GetNextSystemIDXP"
                .CommandType = CommandType.StoredProcedure
                ' This uses the second connection cn2, so it does not depend on whether cn is
                ' open.
                .Connection = cn2
                .Parameters.AddWithValue("@TableNm", "PlasticLotNo")

                ' The output parameter is declared as VarChar(15), so at most 15 characters come
                ' back from the procedure.
                pr = New SqlParameter("@ReturnID", "")
                pr.SqlDbType = SqlDbType.VarChar
                pr.Size = 15
                pr.Direction = ParameterDirection.Output
                .Parameters.Add(pr)

                cn2.Open()
                .ExecuteNonQuery()
            End With

            ' The output value can be read only after ExecuteNonQuery has run; CnvText turns it
            ' into a string.
            GetNewLotNo = PublicFunctions.CnvText(pr.Value)
            cn2.Close()
            cmd = Nothing

        Catch ex As Exception
            ErrorHandler("General", "NewLotNo", Err.Description, Err.Number, Nothing)
        End Try

    End Function

    ''' <summary>
    ''' Fills an iCombo with the PO's contract grades and returns True if at least one grade was
    ''' added; a blank PONumber adds nothing and returns False.
    ''' </summary>
    Public Function Fill_ContractGrades(ByVal PONumber As String, ByVal cboGrades As iCombo) As Boolean

        Dim cmd As SqlCommand
        Dim dr As SqlDataReader
        Dim tmpGrade As String
        Dim tmpCombinedGrade As String
        Dim tmpBlendID As String
        Dim tmpPOID As String
        Dim tmpUnitType As String
        Dim tmpUnitPrice As String
        Dim tmpUOM As String

        Fill_ContractGrades = False

        Try
            If Trim(PONumber) <> "" Then

                cn.Open()
                cmd = New SqlCommand("q_GetContractGrades @PONumber,''", cn)
                cmd.Parameters.AddWithValue("@PONumber", PONumber)
                dr = cmd.ExecuteReader

                Do While dr.Read

                    tmpCombinedGrade = PublicFunctions.CnvText(dr.Item(0)).Trim
                    tmpGrade = PublicFunctions.CnvText(dr.Item(1)).Trim
                    tmpBlendID = PublicFunctions.CnvText(dr.Item(2)).Trim
                    tmpPOID = PublicFunctions.CnvText(dr.Item(3)).Trim
                    tmpUnitType = PublicFunctions.CnvText(dr.Item(4)).Trim
                    tmpUnitPrice = PublicFunctions.CnvText(dr.Item(5)).Trim
                    tmpUOM = PublicFunctions.CnvText(dr.Item(6)).Trim

                    ' After splitting the item on vbTab, index 0 is the visible text (name, " | "
                    ' and unit name only when the unit name is not blank, then 200 spaces),
                    ' followed by 1 grade, 2 POID, 3 unit type, 4 unit price, 5 UOM and 6 blend
                    ' ID.
                    cboGrades.cb.Items.Add(IIf(Trim(tmpBlendID) <> "", tmpBlendID, tmpCombinedGrade) &
                                            IIf(Trim(PublicFunctions.CnvUnitName(tmpUnitType)) <> "", " | ", "") &
                                            PublicFunctions.CnvUnitName(tmpUnitType) & Space(200) &
                                            vbTab & tmpGrade &
                                            vbTab & tmpPOID &
                                            vbTab & tmpUnitType &
                                                        vbTab & tmpUnitPrice &
                                                        vbTab & tmpUOM &
                                                        vbTab & tmpBlendID)

                    ' Set inside the loop, so True means at least one row was read and added
                    ' before any error.
                    Fill_ContractGrades = True

                Loop

                cn.Close()
            End If

        Catch ex As Exception
            ErrorHandler("General", "Fill_ContractGrades", Err.Description, Err.Number, Nothing)
        End Try

    End Function


End Module
