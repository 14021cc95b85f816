Imports System.Data.SqlClient
Imports Telerik.WinControls.UI
Imports Telerik.WinControls

Partial Module PublicFunctions

    Sub Fill_Conditions(e As eComboBox)
        e.Items.Clear()
        ' The blank first item lets the list start with nothing chosen.
        e.Items.Add("")
        Dim cmd As SqlCommand
        Dim rd As SqlDataReader
        Dim sSQL As String = "SELECT * FROM Condition WITH (NOLOCK) "
        ' cn is shared across these helpers and must be closed on entry, because Open on an
        ' already open SqlConnection throws.
        cn.Open()
        cmd = New SqlCommand(sSQL, cn)
        rd = cmd.ExecuteReader
        While rd.Read = True
            e.Items.Add(CnvText(rd(0)))
        End While
        rd = Nothing
        cn.Close()
    End Sub

    Sub Fill_Trucks(c As tlComboBox)
        c.Items.Clear()
        c.Items.Add("")
        Dim cmd As SqlCommand
        Dim rd As SqlDataReader
        Dim sWHERE As String = " "
        Dim sWarehouseCpID As String = ""
        If GLIMITTRUCKS = True Then
            sWarehouseCpID = GetWarehouseCPID(GWAREHOUSENM) & ""
            sWHERE = "WHERE WarehouseCpID = @WarehouseCpID"
        End If
        Dim sSQL As String = String.Format("SELECT RTRIM(TruckNo) FROM Trucks WITH (NOLOCK) {0}", sWHERE)
        cn.Open()
        cmd = New SqlCommand(sSQL, cn)
        ' The parameter is added under the same GLIMITTRUCKS test that adds the WHERE clause. Keep
        ' the two together so the SQL and its parameters match.
        If GLIMITTRUCKS = True Then cmd.Parameters.AddWithValue("@WarehouseCpID", sWarehouseCpID)
        rd = cmd.ExecuteReader
        While rd.Read = True
            c.Items.Add(CnvText(rd(0)))
        End While
        rd = Nothing
        cn.Close()
    End Sub

    Sub Fill_EquipNo(c As tlComboBox, eqType As String)
        c.Items.Clear()
        c.Items.Add("")
        Dim cmd As SqlCommand
        Dim rd As SqlDataReader
        Dim sWHERE As String = " "
        Dim sWarehouseCpID As String = ""
        If GLIMITTRUCKS = True Then
            'assumption is that equipment is ACTIVE to avoid filtering out the ACTIVE related equipments that need to display.
            sWarehouseCpID = GetWarehouseCPID(GWAREHOUSENM) & ""
            sWHERE = "AND WarehouseCpID = @WarehouseCpID"
        End If
        Dim sSQL As String = String.Format("SELECT RTRIM(EqNum) FROM EquipmentNo WITH (NOLOCK) WHERE EqType = @EqType {0}", sWHERE)
        ' cn2 is opened only when it is closed, but it is closed on exit whatever its state was on
        ' entry.
        If cn2.State = ConnectionState.Open = False Then cn2.Open()
        cmd = New SqlCommand(sSQL, cn2)
        cmd.Parameters.AddWithValue("@EqType", eqType & "")
        If GLIMITTRUCKS = True Then cmd.Parameters.AddWithValue("@WarehouseCpID", sWarehouseCpID)
        rd = cmd.ExecuteReader
        While rd.Read = True
            c.Items.Add(CnvText(rd(0)))
        End While
        rd = Nothing
        cn2.Close()
    End Sub

    Sub Fill_Finishes(c As iCombo)
        c.cb.Items.Clear()
        c.cb.Items.Add("")
        Dim cmd As SqlCommand
        Dim rd As SqlDataReader
        Dim sSQL As String = "SELECT * FROM Finish WITH (NOLOCK) "
        cn.Open()
        cmd = New SqlCommand(sSQL, cn)
        rd = cmd.ExecuteReader
        While rd.Read = True
            c.cb.Items.Add(Trim(rd(0)))
        End While
        rd = Nothing
        cn.Close()
        c.SelectedIndex = 0
    End Sub

    Sub Fill_Finishes(c As tlDropDown)
        c.Items.Clear()
        c.Items.Add("")
        Dim cmd As SqlCommand
        Dim rd As SqlDataReader
        Dim sSQL As String = "SELECT * FROM Finish WITH (NOLOCK) "
        cn.Open()
        cmd = New SqlCommand(sSQL, cn)
        rd = cmd.ExecuteReader
        While rd.Read = True
            c.Items.Add(Trim(rd(0)))
        End While
        rd = Nothing
        cn.Close()
        c.SelectedIndex = 0
    End Sub

    Sub Fill_Finishes(c As tlComboBox)
        c.Items.Clear()
        c.Items.Add("")
        Dim cmd As SqlCommand
        Dim rd As SqlDataReader
        Dim sSQL As String = "SELECT * FROM Finish WITH (NOLOCK) "
        cn.Open()
        cmd = New SqlCommand(sSQL, cn)
        rd = cmd.ExecuteReader
        While rd.Read = True
            c.Items.Add(Trim(rd(0)))
        End While
        rd = Nothing
        cn.Close()
        c.SelectedIndex = 0
    End Sub

    Sub Fill_Grain(c As iCombo)
        Dim sItem As String
        c.cb.Items.Clear()
        c.cb.Items.Add("")
        Dim cmd As SqlCommand
        Dim rd As SqlDataReader
        Dim sSQL As String = "SELECT * FROM Grain WITH (NOLOCK) "
        cn.Open()
        cmd = New SqlCommand(sSQL, cn)
        rd = cmd.ExecuteReader
        While rd.Read = True
            sItem = CnvText(rd(0)).ToString.Trim
            c.cb.Items.Add(sItem)
        End While
        rd = Nothing
        cn.Close()
        c.SelectedIndex = 0
    End Sub

    Sub Fill_Grain(c As tlDropDown)
        Dim sItem As String
        c.Items.Clear()
        c.Items.Add("")
        Dim cmd As SqlCommand
        Dim rd As SqlDataReader
        Dim sSQL As String = "SELECT * FROM Grain WITH (NOLOCK) "
        cn.Open()
        cmd = New SqlCommand(sSQL, cn)
        rd = cmd.ExecuteReader
        While rd.Read = True
            sItem = CnvText(rd(0)).ToString.Trim
            c.Items.Add(sItem)
        End While
        rd = Nothing
        cn.Close()
        c.SelectedIndex = 0
    End Sub


    ''' <summary>
    ''' Items that are not cleared here add to whatever the list already holds. TypeIDs "I" and "^"
    ''' are left out.
    ''' </summary>
    Function Fill_UnitTypes(c As iCombo)
        c.cb.Items.Add("(na)")
        For k = 0 To UBound(Declarations.UnitTypeList)
            If Trim(Declarations.UnitTypeList(k).TypeID) = "I" Or Trim(Declarations.UnitTypeList(k).TypeID) = "^" Then Continue For
            ' The item text holds the unit type, 80 spaces, then TypeID and PropertySet separated
            ' by tabs. Code reading the selection must split on vbTab and trim.
            c.cb.Items.Add(Trim(Declarations.UnitTypeList(k).UnitType) & Space(80) & vbTab & Trim(Declarations.UnitTypeList(k).TypeID) & vbTab & Trim(Declarations.UnitTypeList(k).PropertySet))
        Next
        c.SelectedIndex = 0
    End Function


    Function Fill_UnitTypes(c As tlDropDown)
        c.Items.Clear()
        Dim li As RadListDataItem
        li = New RadListDataItem("(na)")
        li.Value = ""
        c.Items.Add(li)
        For k = 0 To UBound(Declarations.UnitTypeList)
            li = New RadListDataItem(Trim(Declarations.UnitTypeList(k).UnitType))
            ' The Value is "TypeID<tab>PropertySet", and "(na)" has Value "". Unlike the iCombo
            ' version, every TypeID is listed here.
            li.Value = Trim(Declarations.UnitTypeList(k).TypeID) & vbTab & _
                Trim(Declarations.UnitTypeList(k).PropertySet)
            c.Items.Add(li)
        Next
        c.SelectedIndex = 0
        Return Nothing
    End Function

    Function Fill_UnitTypesPR(c As tlDropDown)
        c.Items.Clear()
        Dim li As RadListDataItem
        li = New RadListDataItem("(na)")
        li.Value = ""
        c.Items.Add(li)
        For k = 0 To UBound(Declarations.UnitTypeListPR)
            '20150107: BUG_Warehouse PR on LOTS is to limit only based on locations set up in UnitTypePR. upon PR confirmation, one can get the LOT for other UnitTypePR locations.
            '-----only limited and compare to right location
            If Trim(Declarations.UnitTypeListPR(k).CompanyNm) = Trim(Declarations.GWAREHOUSENM) Then
                li = New RadListDataItem(Trim(Declarations.UnitTypeListPR(k).UnitType))
                li.Value = Trim(Declarations.UnitTypeListPR(k).TypeID) & vbTab & _
                    Trim(Declarations.UnitTypeListPR(k).PropertySet)
                c.Items.Add(li)
            End If
        Next
        c.SelectedIndex = 0
        Return Nothing
    End Function

    Function Fill_PhysicalJobs(c As tlDropDown)
        c.Items.Clear()
        c.Items.Add("")
        Dim li As Telerik.WinControls.UI.RadListDataItem
        Dim sWarehouseCpID As String = GetWarehouseCPID(GWAREHOUSENM) & ""
        Dim sSQL As String = " " & _
            "SELECT JobID, Date, WarehouseLocation FROM Inventory_PhysicalJob WITH (NOLOCK) " & _
            "WHERE Status = 'OPEN' AND WarehouseCPID = @WarehouseCPID"
        Dim cmd As SqlCommand
        Dim rd As SqlDataReader
        cn.Open()
        cmd = New SqlCommand(sSQL, cn)
        cmd.Parameters.AddWithValue("@WarehouseCPID", sWarehouseCpID)
        rd = cmd.ExecuteReader
        While rd.Read = True
            ' The text shows "JobID Date", while the Value carries JobID, Date and
            ' WarehouseLocation separated by tabs. The first item is a plain blank entry with no
            ' such Value.
            li = New RadListDataItem(CnvText(rd(0)).ToString.Trim & " " & CnvText(rd(1)).ToString.Trim)
            li.Value = CnvText(rd(0)).ToString.Trim & vbTab & CnvText(rd(1)).ToString.Trim & vbTab & CnvText(rd(2)).ToString.Trim
            c.Items.Add(li)
        End While
        rd = Nothing
        cn.Close()
        c.SelectedIndex = 0
        Return Nothing
    End Function

    ''' <summary>
    ''' The count comes back as text. COUNT(*) always yields one row, so the loop runs once.
    ''' </summary>
    Function HasCount(lNo As String, JID As String) As String
        Dim sSQL As String = " " & _
            "SELECT count(*) FROM Inventory_PhysicalJobCount WITH (NOLOCK) " & _
            "WHERE LotNo = @LotNo AND JobID = @JobID"
        Dim cmd As SqlCommand
        Dim rd As SqlDataReader
        Dim sID As String
        cn.Open()
        cmd = New SqlCommand(sSQL, cn)
        cmd.Parameters.AddWithValue("@LotNo", lNo & "")
        cmd.Parameters.AddWithValue("@JobID", JID & "")
        rd = cmd.ExecuteReader
        While rd.Read = True
            sID = CnvText(rd(0)).ToString.Trim
        End While
        rd = Nothing
        cn.Close()
        Return sID
    End Function

    Function GetCPID(CPName As String) As String

        Dim sID As String = ""
        Dim dv As New DataView(DSCommonInfo.Tables("Counterparty"))
        ' Single quotes are doubled so a name such as O'Neil stays one string literal in the
        ' RowFilter expression.
        dv.RowFilter = "[CompanyNm] = '" & Replace(CPName, "'", "''") & "'"
        If dv.Count > 0 Then
            sID = dv(0).Item("CPID").ToString().Trim()
        End If
        Return sID
    End Function

    Function CnvUnitTypeCode(Ut As String)
        CnvUnitTypeCode = ""
        For n = 0 To UBound(Declarations.UnitTypeList)
            ' Entries are trimmed but Ut is not, so Ut must arrive trimmed. When several entries
            ' match, the last one wins, and "" is returned when none match.
            If Trim(Declarations.UnitTypeList(n).UnitType) = Ut Then
                CnvUnitTypeCode = Trim(Declarations.UnitTypeList(n).TypeID)
            End If
        Next
    End Function

    Sub Get_ReferrerName(ByVal RefID As String, ByRef Name As String, ByRef Location As String, ByRef Division As String)
        ' Outputs are reset first, so callers get "" when RefID is empty, is the text "NULL", or
        ' finds no row. Only the first matching row is used.
        Name = ""
        Location = ""
        Division = ""
        If RefID <> "" And Trim(RefID) <> "NULL" Then
            Dim cmd As SqlCommand
            Dim rd As SqlDataReader
            Dim sSQL As String
            sSQL = "SELECT Name, Location, Division FROM Referrer WITH (NOLOCK) WHERE ReferrerNo = @ReferrerNo"
            cn2.Open()
            cmd = New SqlCommand(sSQL, cn2)
            cmd.Parameters.AddWithValue("@ReferrerNo", RefID)
            rd = cmd.ExecuteReader
            If rd.Read Then
                Name = CnvText(rd(0))
                Location = CnvText(rd(1))
                Division = CnvText(rd(2))
            End If
            rd.Close()
            rd = Nothing
            cn2.Close()
        End If
    End Sub

    Function GetUOMID(ByVal UOM As String)
        ' The match is case-sensitive and untrimmed, and any other value gives "".
        Select Case UOM
            Case "LBS"
                GetUOMID = "L"
            Case "KG"
                GetUOMID = "K"
            Case "ST"
                GetUOMID = "S"
            Case "MT"
                GetUOMID = "M"
            Case "ADMT"
                GetUOMID = "A"
            Case "EA"
                GetUOMID = "E"
            Case "LT"
                GetUOMID = "G"
            Case Else
                GetUOMID = ""
        End Select
    End Function

    Function CnvConvertingStatusID(StatusNm As String) As String '-----Converting status conversion to database values.*****-----
        ' Input is trimmed and upper-cased. Anything unrecognised maps to "O", so it reads back as
        ' OPEN.
        Select Case Trim(UCase(StatusNm))
            Case "OPEN"
                CnvConvertingStatusID = "O"
            Case "START"
                CnvConvertingStatusID = "S"
            Case "COMPLETE"
                CnvConvertingStatusID = "C"
            Case "POSTED"
                CnvConvertingStatusID = "P"
            Case Else
                CnvConvertingStatusID = "O"
        End Select
    End Function

    Function CnvConvertingStatusName(StatusID As String) As String '-----Converting status conversion from database values.*****-----
        ' An unknown or blank ID reads as OPEN, which matches the default of
        ' CnvConvertingStatusID.
        Select Case Trim(UCase(StatusID))
            Case "O"
                CnvConvertingStatusName = "OPEN"
            Case "S"
                CnvConvertingStatusName = "START"
            Case "C"
                CnvConvertingStatusName = "COMPLETE"
            Case "P"
                CnvConvertingStatusName = "POSTED"
            Case Else
                CnvConvertingStatusName = "OPEN"
        End Select
    End Function

    ''' <summary>
    ''' Returns "" for empty input or for any character outside 32 to 126 other than Chr(203).
    ''' Otherwise it returns a start character, the encoded body, a checksum character and Chr(211).
    ''' For example, "1234" gives Chr(210) &amp; ",B" &amp; "r" &amp; Chr(211), and "12" gives
    ''' Chr(209) &amp; "12V" &amp; Chr(211).
    ''' </summary>
    Function code128(ByVal InputString As String) As String
        'values above 200 represent the code set
        'be aware that sending certain ASCII characters (below 32 or above 200) to the printer 
        'directly from an application that does not know how to convert it can cause a printer 
        'to lockup, reset or behave erratically

        code128 = ""
        Dim MStart, M, checksum As Integer
        Dim msum As Long

        If Len(InputString) > 0 Then
            For MStart = 1 To Len(InputString)
                M = Asc(Mid(InputString, MStart, 1))
                If (M < 32 Or M > 126) And M <> 203 Then
                    ' Setting MStart to 0 is the reject signal. A normal finish leaves it at Len +
                    ' 1, so the check below can tell the two apart.
                    MStart = 0
                    Exit For
                End If
            Next
            code128 = ""
            Dim startCodeA As Boolean = True
            If MStart > 0 Then
                MStart = 1
                Do While MStart <= Len(InputString)
                    'first value is to see that if we are processing the first two
                    'or last two digits of a number, if true we can start with C
                    'to save as much space as possible
                    If startCodeA Then
                        ' Code C is only chosen for a run of 4 digits at the start or the end, and
                        ' for 6 digits in the middle. With fewer characters left than that,
                        ' checksum stays positive and code A is kept. That is why "12" stays in
                        ' code A.
                        checksum = IIf((MStart = 1 Or (MStart + 3) = Len(InputString)), 4, 6)
                        checksum -= 1

                        'im basically testing ThisBarcode and NextBarcode. if one or both are out of C range,
                        'Start Code A
                        If ((MStart + checksum) <= Len(InputString)) Then
                            Do While checksum >= 0
                                ' Stepping down from the last position means any non-digit ends
                                ' the run with checksum still 0 or more. Only a full run of digits
                                ' reaches -1.
                                If (Asc(Mid(InputString, MStart + checksum, 1)) < 48 Or Asc(Mid(InputString, MStart + checksum, 1)) > 57) Then Exit Do
                                checksum -= 1
                            Loop
                        End If

                        If checksum < 0 Then
                            If MStart = 1 Then
                                code128 = Chr(210) 'start code c
                            Else
                                code128 = code128 + Chr(204) 'switch to c
                            End If
                            startCodeA = False
                        Else
                            If MStart = 1 Then code128 = Chr(209) 'start code a
                        End If
                    End If
                    If startCodeA = False Then
                        ' Start Code C
                        checksum = 2
                        checksum -= 1
                        ' If fewer than 2 characters remain, checksum stays at 1 and the encoder
                        ' switches back to code A for the last character.
                        If ((MStart + checksum) <= Len(InputString)) Then
                            Do While checksum >= 0
                                If (Asc(Mid(InputString, MStart + checksum, 1)) < 48 Or Asc(Mid(InputString, MStart + checksum, 1)) > 57) Then Exit Do
                                checksum -= 1
                            Loop
                        End If

                        If checksum < 0 Then
                            M = Val(Mid(InputString, MStart, 2))
                            ' A digit pair maps to a single character. For example, "12" gives 12
                            ' + 32 = 44, and "97" gives 97 + 105 = 202.
                            M = IIf(M < 95, M + 32, M + 105) 'C goes from 0 to 99 in our table
                            code128 = code128 & Chr(M)
                            MStart = MStart + 2
                        Else
                            code128 = code128 & Chr(205) 'switch to code a
                            startCodeA = True
                        End If
                    End If
                    'Start Code A
                    If startCodeA Then
                        code128 = code128 & Mid(InputString, MStart, 1)
                        MStart = MStart + 1
                    End If
                Loop

                For MStart = 1 To Len(code128)
                    'crazy checksum creation. (1*first code + 2*second code + 3*third + 4*fourth etc)
                    M = Asc(Mid(code128, MStart, 1))
                    ' This reverses the mapping above. Raw code A text (32 to 126) becomes 0 to
                    ' 94, and characters of 127 and above lose 105, so Chr(210) becomes 105.
                    M = IIf(M < 127, M - 32, M - 105)
                    If MStart = 1 Then msum = M
                    ' On the first pass msum is M, because its weight is 0. For "1234": 105 mod
                    ' 103 = 2, then 2 + 1*12 = 14, then 14 + 2*34 = 82, which maps to Chr(114).
                    msum = (msum + ((MStart - 1) * M)) Mod 103
                Next

                'this handles our A and C codes. we do not code D, but the font does handle switching
                'into D in case things are not numeric (which should never happen, but i had it on a check system)
                'i do not really see any reason to put it in if i dont have to though, cause i would have to code (shift)
                'and it would put a bunch of oddball characters in my barcode if used incorrectly
                msum = IIf(msum < 95, msum + 32, msum + 105)
                code128 = code128 & Chr(msum) & Chr(211) 'checksum + stop
            End If
        End If
        Return code128
    End Function

    Function Fix_Barcode(stg As String) As String
        'The \ is an Escape character and we're encoding a raw "[" in CODE128 text which CODE128
        'will treat as a translate control character.  Putting a \ in front of each "[" turns it
        'into an escaped character which will NOT be encoded as a control code.
        Dim Strt As Integer = 1
        Dim LBktPos As Integer
Again:
        LBktPos = InStr(Strt, stg, "[")
        If LBktPos <> 0 Then
            stg = Mid(stg, 1, LBktPos - 1) & "\" & Mid(stg, LBktPos)
            ' Skipping 2 moves past the inserted "\" and the "[" itself, so the same bracket is
            ' not found again. For example, "A[B" becomes "A\[B".
            Strt = LBktPos + 2
            GoTo Again
        End If
        Return stg
    End Function

End Module
