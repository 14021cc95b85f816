' Builds the display text for a unit's spec, and loads the lookup arrays and the company table
' that the rest of the program reads from the database. FillSpec joins condition, color, melt and
' finish, then adds what it keeps of the last comma segment of an existing spec. Each loader opens
' the shared connection cn, reads one query into a module-level array or the DSCommonInfo dataset,
' and closes cn again. Refresh_Arrays runs the loaders one after another behind a status window.
' Because every loader opens and closes the same cn, they must run one at a time, with cn closed
' when each one starts.
Option Strict Off
Option Explicit On
Partial Module General

    ''' <summary>
    ''' Returns the new spec text. It first joins the fields as "a, b", then adds what is kept of
    ''' the last comma segment of OldSpec. For Plastic the field order is Condition, Finish, Color,
    ''' Melt. For other kinds it is Color, then Finish. Lumber gets no Finish and never takes
    ''' anything from OldSpec.
    ''' </summary>
    Function FillSpec(ByVal OldSpec As String, ByVal UnitProperty As String,
                      ByVal bFormatDisplay As Boolean, ByVal Color As String, ByVal Condition As String,
                      ByVal Finish As String, ByVal Melt As String) As String
        Dim tmpSpec As String
        Dim i As Int32
        Dim strNew As String
        Dim lngLen As Int32
        Dim lngDash As Int32
        Dim strSpecOffer As String
        Dim bSpecOffer As Boolean
        Dim strSep As String = ","
        Dim lngCR2 As Int32
        Dim lngSpecLen As Int64

        If UnitProperty = "Plastic" Then
            If Trim(Condition) <> "" Then tmpSpec = tmpSpec & Trim(Condition) & strSep & " "
            ' Finish is appended untrimmed, unlike the other fields.
            If Trim(Finish) <> "" And Trim(Finish) <> "(none)" Then tmpSpec = tmpSpec & Finish & strSep & " "
        End If
        If Trim(Color) <> "" Then tmpSpec = tmpSpec & Trim(Color) & strSep & " "
        If UnitProperty = "Plastic" Then
            If Trim(Melt) <> "" Then tmpSpec = tmpSpec & Trim(Melt) & strSep & " "
        End If

        If Trim(Finish) <> "" And Trim(Finish) <> "(none)" And UnitProperty <> "Lumber" And UnitProperty <> "Plastic" Then
            tmpSpec = tmpSpec & Finish & strSep & " "
        End If
        ' Every piece was followed by ", ", so the last two characters are that trailing
        ' separator. For example, Plastic with Color "Red" and Melt "12" builds "Red, 12, " and
        ' ends as "Red, 12".
        If Trim(tmpSpec) <> "" Then tmpSpec = Trim(Mid(tmpSpec, 1, Len(tmpSpec) - 2))
        If Trim(tmpSpec) <> "" Then tmpSpec = Trim(tmpSpec)

        lngSpecLen = Len(OldSpec)
        lngDash = 0
        If Len(OldSpec) > 0 Then
            For i = Len(OldSpec) To 1 Step -1
                If Mid(OldSpec, i, 1) = strSep Then Exit For
                lngDash = lngDash + 1
            Next
            ' Trim removes spaces only, which is why the loop below strips trailing CR and LF
            ' separately.
            OldSpec = Trim(OldSpec)
            If Len(OldSpec) > 0 Then
                ' Drops the final character while it is CR or LF, so "A" & vbCrLf & vbCrLf ends
                ' as "A".
                Do While (True)
                    If Len(OldSpec) > 1 Then
                        strNew = Asc(Mid(OldSpec, Len(OldSpec), 1))
                        If strNew = 10 Or strNew = 13 Then
                            OldSpec = Mid(OldSpec, 1, Len(OldSpec) - 1)
                        Else
                            Exit Do
                        End If
                    Else
                        Exit Do
                    End If
                Loop
            End If
            ' These replacements remove the inner space, so each label becomes one space-free
            ' token for the space-based word skipping below.
            If InStr(OldSpec, "Basis Wt") <> 0 Then OldSpec = Replace(OldSpec, "Basis Wt", "Basis-Wt")
            If InStr(OldSpec, "CORE SZ.") <> 0 Then OldSpec = Replace(OldSpec, "CORE SZ.", "CORESZ.")
            If UnitProperty <> "Lumber" Then
                ' Finds the last comma in the trimmed spec, so this takes the text after the last
                ' comma, or the whole spec when there is no comma. For example, a comma at 7
                ' gives a start of 8.
                strSpecOffer = Trim(Mid(OldSpec, InStrRev(OldSpec, strSep) + 1))
                ' A segment counts as a recognised field only if it contains one of these labels
                ' or the current Color, Finish or Melt text. An empty segment leaves bSpecOffer
                ' False and adds nothing.
                If strSpecOffer <> "" Then
                    bSpecOffer = True
                    If InStr(strSpecOffer, "BW ") Then
                    ElseIf InStr(strSpecOffer, "BasisWt ") Then
                    ElseIf InStr(strSpecOffer, "Subs ") Then
                    ElseIf InStr(strSpecOffer, "LEN ") Then
                    ElseIf InStr(strSpecOffer, "RW ") Then
                    ElseIf InStr(strSpecOffer, "DIA ") Then
                    ElseIf InStr(strSpecOffer, " Core") Then
                    ElseIf InStr(strSpecOffer, "Core ") Then
                    ElseIf InStr(strSpecOffer, "CAL ") Then
                    ElseIf InStr(strSpecOffer, "SZ ") Then
                    ElseIf InStr(strSpecOffer, " SHEETS") Then
                    ElseIf InStr(strSpecOffer, "PO# ") Then
                    ElseIf InStr(strSpecOffer, "SealNo. ") Then
                    ElseIf InStr(strSpecOffer, "M-WT ") Then
                    ElseIf Trim(Color) <> "" AndAlso InStr(strSpecOffer, Trim(Color)) Then
                    ElseIf Trim(Finish) <> "" AndAlso InStr(strSpecOffer, Trim(Finish)) Then
                    ElseIf Trim(Melt) <> "" AndAlso InStr(strSpecOffer, Trim(Melt)) Then
                    ElseIf InStr(strSpecOffer, " MT") Then
                    ElseIf InStr(strSpecOffer, " Dry") Then
                    ElseIf InStr(strSpecOffer, " Moisture") Then
                    Else
                        bSpecOffer = False
                    End If
                End If
                ' A recognised segment loses its first character and then its first word. If a
                ' line feed remains, only the text after it is kept. Otherwise one more word is
                ' dropped. For example, "BW 40 Extra notes" becomes "W 40 Extra notes", then "40
                ' Extra notes", then "Extra notes". "BW 40" & vbCrLf & "Notes" keeps "Notes",
                ' because the CR sits before the LF.
                If bSpecOffer Then
                    strSpecOffer = Trim(Mid(strSpecOffer, 2))
                    lngLen = InStr(strSpecOffer, " ")
                    If lngLen Then
                        strSpecOffer = Trim(Mid(strSpecOffer, lngLen + 1))
                    Else
                        strSpecOffer = ""
                    End If
                    lngCR2 = InStr(strSpecOffer, vbLf)
                    If lngCR2 Then
                        strSpecOffer = Trim(Mid(strSpecOffer, lngCR2 + 1))
                    End If
                    If lngCR2 = 0 Then
                        lngLen = InStr(strSpecOffer, " ")
                        If lngLen Then
                            strSpecOffer = Trim(Mid(strSpecOffer, lngLen + 1))
                        Else
                            strSpecOffer = ""
                        End If
                    End If
                Else
                    ' An unrecognised segment is kept whole on a new line. lngCR2 is still 0 here,
                    ' so the join below uses a space, giving tmpSpec & " " & CRLF & segment.
                    If Trim(tmpSpec) <> "" And strSpecOffer <> "" Then strSpecOffer = vbCrLf & strSpecOffer
                End If
                ' IIf picks CRLF only when the recognised segment held a line feed. A remainder
                ' that is empty or exactly "%" is not appended.
                If strSpecOffer <> "" And strSpecOffer <> "%" Then tmpSpec = tmpSpec & IIf(lngCR2 > 0, vbCrLf, " "c) & strSpecOffer
            End If
        End If
        ' Every tilde in the result becomes a space, including tildes carried over from OldSpec.
        If InStr(1, tmpSpec, "~") > 0 Then
            tmpSpec = Replace(tmpSpec, "~", " ")
        End If
        If bFormatDisplay Then
            ' Display mode turns each CRLF pair into "||", so no CRLF line breaks reach the
            ' caller.
            tmpSpec = Replace(tmpSpec, vbCrLf, "||")
        End If
        FillSpec = tmpSpec
    End Function

    ''' <summary>
    ''' Reloads the lookup data in a fixed order. Before each blocking load it updates the status
    ''' label and repaints, so the text shows while that load runs. A status window found by
    ''' Find_Window is reused and left open. Only a window created here is closed, on success and on
    ''' error alike.
    ''' </summary>
    Sub Refresh_Arrays(pf As frmMain)
        Dim blnFrmStatusClose As Boolean = False
        Dim f As frmStatus = Find_Window("eDock Status", "")
        If f Is Nothing Then
            blnFrmStatusClose = True
            f = New frmStatus
            f.Show()
        End If

        Try
            f.lblStatus.Text = "Loading Counterparties from valneFen..."
            f.Refresh()
            Setup_Counterparties()
            f.lblStatus.Text = "Loading Grades from valneFen..."
            f.Refresh()
            Grade_Array_Refresh()
            f.lblStatus.Text = "Loading packing types from valneFen..."
            f.Refresh()
            Setup_UnitTypeList()
            Setup_UnitTypeListPR()
            f.lblStatus.Text = "Loading currencies from valneFen..."
            f.Refresh()
            Setup_Currencies()
            f.lblStatus.Text = "Loading companies from valneFen..."
            f.Refresh()
            Setup_CompanyInfo()
            f.lblStatus.Text = "Loading equipment from valneFen..."
            f.Refresh()
            Setup_Equipment()
            f.lblStatus.Text = "Loading colors from valneFen..."
            f.Refresh()
            ' Setup_ColorList has no handler of its own, so a failure there lands in the Catch
            ' below and the loads after it are skipped.
            Setup_ColorList()
            f.lblStatus.Text = "Loading classes from valneFen..."
            f.Refresh()
            Setup_InvClass()

            f.lblStatus.Text = "Loading trade types from valneFen..."
            f.Refresh()
            Setup_TradeTypes()

            f.lblStatus.Text = "Loading drivers from valneFen..."
            f.Refresh()
            Setup_Drivers()

            f.lblStatus.Text = "Loading equipment types from valneFen..."
            f.Refresh()
            Setup_EquipmentTypes()

            If blnFrmStatusClose Then
                Call f.Close()
            End If
        Catch ex As Exception
            Call ErrorHandler("General", "Refresh_Arrays", Err.Description, Err.Number, Nothing)
            If blnFrmStatusClose Then
                Call f.Close()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Clears Grade_Array to one empty element and sets Grade_RowCount to -1, then grows the array
    ''' by one per row read. Grade_RowCount holds the last index, not a count: three rows give
    ''' indexes 0 to 2 and a value of 2. It is set only after the read finishes, so with no rows or
    ''' an error it stays -1, even though slot 0 and any rows already read remain.
    ''' </summary>
    Public Sub Grade_Array_Refresh()
        ReDim Grade_Array(0)
        Grade_RowCount = -1
        Dim cmdGrades As SqlClient.SqlCommand
        Dim rdrGrades As SqlClient.SqlDataReader
        Dim lngGrades As Int64 = -1
        Dim strSQL As String
        Dim i As Long = -1

        Try
            strSQL = "q_GetGradeList"
            ' The procedure name is sent as command text. SQL Server runs a procedure named as the
            ' first statement of a batch without needing EXEC.
            cmdGrades = New SqlClient.SqlCommand(strSQL, cn)
            ' cn is shared by all loaders. SqlConnection.Open throws if the connection is already
            ' open, so each loader depends on the one before it having closed cn.
            cn.Open()
            rdrGrades = cmdGrades.ExecuteReader
            Do While rdrGrades.Read
                lngGrades += 1
                ReDim Preserve Grade_Array(lngGrades)
                Grade_Array(lngGrades).Description = CnvText(rdrGrades(0))
                Grade_Array(lngGrades).GradeID = CnvText(rdrGrades(1))
            Loop
            rdrGrades.Close()
            cn.Close()
            rdrGrades = Nothing
            Grade_RowCount = lngGrades
        Catch ex As Exception
            Call ErrorHandler("General", "Grade_Array_Refresh", Err.Description, Err.Number, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Fills UnitTypeList from columns 0, 1, 3 and 4 of the result, skipping column 2. No row count
    ''' is kept, so with no rows the array still holds one empty entry.
    ''' </summary>
    Public Sub Setup_UnitTypeList()
        Dim strSQL As String
        Dim cmd_UnitTypeList As SqlClient.SqlCommand
        Dim rdr_UnitTypeList As SqlClient.SqlDataReader
        Dim i As Int32 = -1

        ReDim UnitTypeList(0)
        Try
            strSQL = "q_GetUnitTypeList"
            cmd_UnitTypeList = New SqlClient.SqlCommand(strSQL, cn)
            cmd_UnitTypeList.CommandTimeout = 30
            cn.Open()
            rdr_UnitTypeList = cmd_UnitTypeList.ExecuteReader
            Do While rdr_UnitTypeList.Read
                i += 1
                ReDim Preserve UnitTypeList(i)
                UnitTypeList(i).TypeID = CnvText(rdr_UnitTypeList(0))
                UnitTypeList(i).UnitType = CnvText(rdr_UnitTypeList(1))
                UnitTypeList(i).PropertySet = CnvText(rdr_UnitTypeList(4))
                UnitTypeList(i).TareWt = CnvNum(rdr_UnitTypeList(3))
            Loop
            rdr_UnitTypeList.Close()
            cn.Close()
            rdr_UnitTypeList = Nothing
        Catch ex As Exception
            Cursor.Current = Cursors.Default
            Call ErrorHandler("General", "Setup_UnitTypeList", Err.Description, Err.Number, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Follows the same pattern as Setup_UnitTypeList with a different query. It also stores the
    ''' company name and warehouse ID from columns 5 and 6.
    ''' </summary>
    Public Sub Setup_UnitTypeListPR()
        Dim strSQL As String
        Dim cmd_UnitTypeListPR As SqlClient.SqlCommand
        Dim rdr_UnitTypeListPR As SqlClient.SqlDataReader
        Dim i As Int32 = -1

        ReDim UnitTypeListPR(0)
        Try
            strSQL = "q_eDock_GetUnitTypeListPR"
            cmd_UnitTypeListPR = New SqlClient.SqlCommand(strSQL, cn)
            cmd_UnitTypeListPR.CommandTimeout = 30
            cn.Open()
            rdr_UnitTypeListPR = cmd_UnitTypeListPR.ExecuteReader
            Do While rdr_UnitTypeListPR.Read
                i += 1
                ReDim Preserve UnitTypeListPR(i)
                UnitTypeListPR(i).TypeID = CnvText(rdr_UnitTypeListPR(0))
                UnitTypeListPR(i).UnitType = CnvText(rdr_UnitTypeListPR(1))
                UnitTypeListPR(i).TareWt = CnvNum(rdr_UnitTypeListPR(3))
                UnitTypeListPR(i).PropertySet = CnvText(rdr_UnitTypeListPR(4))
                UnitTypeListPR(i).CompanyNm = CnvText(rdr_UnitTypeListPR(5))
                UnitTypeListPR(i).WarehouseID = CnvText(rdr_UnitTypeListPR(6))
            Loop
            rdr_UnitTypeListPR.Close()
            cn.Close()
            rdr_UnitTypeListPR = Nothing
        Catch ex As Exception
            Cursor.Current = Cursors.Default
            Call ErrorHandler("General", "Setup_UnitTypeListUnitTypeListPR", Err.Description, Err.Number, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Loads one text column into Equipment. Equipment_RowCount ends as the last 0-based index, or
    ''' -1 when no row was read or the read failed before the loop ended.
    ''' </summary>
    Public Sub Setup_Equipment()
        ReDim Equipment(0)
        Equipment_RowCount = -1
        Dim strSQL As String
        Dim cmd_Equipment As SqlClient.SqlCommand
        Dim rdr_Equipment As SqlClient.SqlDataReader
        Dim lng As Int32 = -1

        Try
            ReDim Equipment(0)
            strSQL = "q_GetConvertingEquipment"
            cmd_Equipment = New SqlClient.SqlCommand(strSQL, cn)
            cmd_Equipment.CommandTimeout = 30
            cn.Open()
            rdr_Equipment = cmd_Equipment.ExecuteReader
            Do While rdr_Equipment.Read
                lng += 1
                ReDim Preserve Equipment(lng)
                Equipment(lng) = CnvText(rdr_Equipment(0))
            Loop
            Equipment_RowCount = lng
            rdr_Equipment.Close()
            cn.Close()
            rdr_Equipment = Nothing
        Catch ex As Exception
            Cursor.Current = Cursors.Default
            Call ErrorHandler("General", "Setup_Equipment", Err.Description, Err.Number, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Holds only the system currency SYSCURRENCY. Currencies_RowCount is set to 1 here, a count,
    ''' unlike the loaders that store a last index.
    ''' </summary>
    Public Sub Setup_Currencies()
        Dim i As Int32 = 0

        ReDim Currencies(0)
        Currencies(i) = SYSCURRENCY
        Currencies_RowCount = 1
    End Sub
    ''' <summary>
    ''' Replaces the Company table of DSCommonInfo with fresh query results. Returns True only when
    ''' Fill completed.
    ''' </summary>
    Public Function Setup_CompanyInfo() As Boolean
        Dim bReturn As Boolean = False
        Dim strSQL As String
        Dim cmd As SqlClient.SqlCommand
        Dim da As SqlClient.SqlDataAdapter
        Dim ex As Exception

        If DSCommonInfo Is Nothing Then
            DSCommonInfo = New DataSet
        End If
        ' Removing and re-adding the table drops the old rows and columns. Fill then builds the
        ' columns from the current result instead of appending to earlier data.
        If Not DSCommonInfo.Tables("Company") Is Nothing Then
            DSCommonInfo.Tables.Remove("Company")
        End If
        DSCommonInfo.Tables.Add("Company")
        Try
            strSQL = "q_GetCompanyInfo"
            cmd = New SqlClient.SqlCommand(strSQL, cn)
            cmd.CommandTimeout = 30
            cn.Open()
            da = New SqlClient.SqlDataAdapter(cmd)
            da.Fill(DSCommonInfo, "Company")
            bReturn = True
            da = Nothing
            cn.Close()
        Catch ex
            Call ErrorHandler("LocalFunctions", "Setup_CompanyInfo", Err.Description, Err.Number, Nothing)
        End Try
        Return bReturn
    End Function

    ''' <summary>
    ''' Reads all users into UserList, which starts with 2001 slots (indexes 0 to 2000). A 2002nd
    ''' row raises an index error that is caught and reported, and the array is left unshrunk.
    ''' Refresh_Arrays does not call this method.
    ''' </summary>
    Sub Setup_Users()
        Dim rdr_User As SqlClient.SqlDataReader
        Dim strSQL As String
        Dim cmd_User As SqlClient.SqlCommand
        Dim i As Int32
        Dim ex As Exception
        Try
            ReDim UserList(2000)
            Debug.Print(Now)
            strSQL = "q_GetUserList"
            cmd_User = New SqlClient.SqlCommand(strSQL, cn)
            cmd_User.CommandTimeout = 30
            cn.Open()
            rdr_User = cmd_User.ExecuteReader()
            i = -1
            Do While rdr_User.Read
                i += 1
                UserList(i).UserID = CnvText(rdr_User(0))
                UserList(i).UserNm = CnvText(rdr_User(1))
                ' Any nonzero value marks the user active; 0 marks the user inactive.
                UserList(i).Active = IIf(CnvNum(rdr_User(2)) = 0, False, True)
            Loop
            rdr_User.Close()
            rdr_User = Nothing
            cmd_User = Nothing
            cn.Close()
            ' Shrinks whenever there is at least one user. With no users, all 2001
            ' slots remain.
            If i >= 0 Then
                ReDim Preserve UserList(i)
            End If
        Catch ex
            Call ErrorHandler("General", "Setup_Users", Err.Description, Err.Number, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Maps unit-of-measure codes, given as single letters or full names, to display abbreviations.
    ''' For example, "T", "S" and "ST" all give "ST", and "E" gives "EA". Any unlisted value gives
    ''' "". No return type is declared, so under Option Strict Off the result is typed Object.
    ''' </summary>
    Function CnvUOM_Names(UOM As String)
        Dim strReturn = ""

        Select Case UOM
            Case "L", "LBS"
                strReturn = "LBS"
            Case "K", "KG"
                strReturn = "KG"
            Case "T", "S", "ST"
                strReturn = "ST"
            Case "M", "MT"
                strReturn = "MT"
            Case "E"
                strReturn = "EA"
            Case "H"
                strReturn = "MEA"
            Case "("
                strReturn = "(na)"
            Case "¢"
                strReturn = "¢/$100"
            Case "C"
                strReturn = "CSM"
            Case "Z"
                strReturn = "MSM"
            Case "F"
                strReturn = "MSF"
            Case "A"
                strReturn = "ADMT"
            Case "G"
                strReturn = "LT"
            Case "W"
                strReturn = "CWT"
        End Select

        Return strReturn
    End Function
    ''' <summary>
    ''' Loads the first column of COLORS, sorted by color, into ColorList. With no rows the list
    ''' holds one entry with an empty color. Unlike the other loaders it has no Try block, so a
    ''' query error propagates to the caller.
    ''' </summary>
    Public Sub Setup_ColorList()
        Dim strSQL As String
        Dim cmd_Color As SqlClient.SqlCommand
        Dim rdr_Color As SqlClient.SqlDataReader
        Dim i As Int32

        ' NOLOCK reads without taking shared locks, so rows from uncommitted transactions can
        ' appear.
        strSQL = "SELECT * FROM COLORS WITH (NOLOCK) ORDER BY COLOR"
        cn.Open()
        cmd_Color = New SqlClient.SqlCommand(strSQL, cn)
        cmd_Color.CommandTimeout = 30
        rdr_Color = cmd_Color.ExecuteReader
        If rdr_Color.HasRows Then
            With rdr_Color
                i = 0
                Do While rdr_Color.Read
                    ' i is the next index to fill, so the array grows to i + 1 entries before each
                    ' assignment.
                    ReDim Preserve ColorList(i)
                    ColorList(i).Color = CnvText(.Item(0))
                    i += 1
                Loop
                .Close()
            End With
            rdr_Color = Nothing
        Else
            ReDim ColorList(0)
            ColorList(0).Color = ""
        End If
        cn.Close()
    End Sub

End Module
