' Converts worksheet status names and unit-of-measure names into short codes, converts pound
' quantities into other units, and fills combo and dropdown controls with unit lists or
' lookup-table rows. Unit types, inventory classes and colors come from the shared arrays
' UnitTypeList, InvClass_Array and ColorList. Database lookups share the module connection cn:
' each one opens it, reads a SqlDataReader and closes it, so cn must already be closed when such a
' method is entered. Many Fill_ methods are overloads that differ only in control type, so a list
' change has to be repeated in each overload.
Imports System.Data.SqlClient
Imports Infragistics.Win.UltraWinEditors

Partial Module PublicFunctions

    ''' <summary>
    ''' Trims and upper-cases the name before matching, so " approved " gives "A"; any unrecognized
    ''' or empty name falls back to "W", the same code as "WORK".
    ''' </summary>
    Public Function CnvWksStatusID(StatusNm As String) As String
        Select Case Trim(UCase(StatusNm))
            Case "WORK" : Return "W"
            Case "COMPLETED" : Return "C"
            Case "APPROVED" : Return "A"
            Case "INVOICED" : Return "I"
            Case "NOT APPROVED" : Return "N"
            Case "CANCELED" : Return "X"
            Case Else : Return "W"
        End Select
    End Function

    ''' <summary>
    ''' Blank input returns "0". Without the flag, CDbl parses in the current culture and the local
    ''' separator GDECIMALFORMAT is then swapped for "." for SQL text; e.g. with a "," separator,
    ''' "1,5" becomes "1.5". With the flag, "." is first turned into GDECIMALFORMAT so dot-formatted
    ''' input parses locally, and the result stays in local format. Non-numeric input raises from
    ''' CDbl, since there is no handler.
    ''' </summary>
    Public Function SQLNumMask(ByVal n As String, Optional ByVal bCnvToFXFmt As Boolean = False) As String
        Dim OK As String = "0"
        If Trim(n) = "" Then Return OK
        If bCnvToFXFmt Then
            n = Replace(n, ".", GDECIMALFORMAT)
            n = CStr(CDbl(n))
        Else
            n = CStr(CDbl(n))
            n = Replace(n, GDECIMALFORMAT, ".")
        End If
        OK = n
        SQLNumMask = OK
    End Function

    ''' <summary>
    ''' DBNull gives "". Otherwise the result starts as Ut's own text and is replaced by the trimmed
    ''' UnitType of each UnitTypeList entry whose trimmed TypeID equals Ut; the loop never exits
    ''' early, so with duplicate IDs the last match wins.
    ''' </summary>
    Public Function CnvUnitName(ByVal Ut) As Object
        Dim I As Integer
        CnvUnitName = ""
        If IsDBNull(Ut) Then Exit Function
        CnvUnitName = Ut.ToString
        For I = 0 To UBound(UnitTypeList)
            If Trim(UnitTypeList(I).TypeID) = Ut Then
                CnvUnitName = Trim(UnitTypeList(I).UnitType)
            End If
        Next
    End Function

    ''' <summary>
    ''' Divides a pound quantity by the pounds per target unit; e.g. 4400 to "MT" gives 4400 /
    ''' 2204.6 ≈ 1.996, and to "CWT" gives 44. Matching is exact and case-sensitive, and any
    ''' unlisted unit, including "LBS", returns Qty unchanged. Several one-letter cases match codes
    ''' from Get_UOMCode, such as "A", "G" and "W".
    ''' </summary>
    Public Function CnvFromBaseQtyUOM(ByVal Qty As Double, ByVal ToUOM As String) As Double
        Dim Retval As Double = Qty
        Select Case ToUOM ' from base weight unit of LBS 
            Case "W", "CWT" : Retval = Qty / 100
            Case "TON", "T", "TONS", "ST", "S", "NT" : Retval = Qty / 2000#
            Case "KILO", "K", "KILOS", "KG" : Retval = Qty / 2.2046
            Case "MT", "M", "MTS", "ADMT", "A", "Z" : Retval = Qty / 2204.6
            Case "LT", "G" : Retval = Qty / 2240#
            ' "MEA" is treated as a plain count in thousands rather than a weight.
            Case "MEA" : Retval = Qty / 1000
            ' Cubic units are reached by multiplying by a fixed factor instead of dividing.
            Case "CBM", "B", "M3" : Retval = Qty * 0.0023598
        End Select
        Return Retval
    End Function

    ''' <summary>
    ''' Exact, case-sensitive mapping of a unit name to its one-letter code; unlisted names such as
    ''' "CBM" or "lbs" return "".
    ''' </summary>
    Public Function Get_UOMCode(ByVal stg As String) As Object
        Get_UOMCode = ""
        Select Case stg
            Case "LBS" : Get_UOMCode = "L"
            Case "KG" : Get_UOMCode = "K"
            Case "ST" : Get_UOMCode = "S"
            Case "MT" : Get_UOMCode = "M"
            Case "EA" : Get_UOMCode = "E"
            Case "MEA" : Get_UOMCode = "H"
            Case "CSM" : Get_UOMCode = "C"
            Case "MSM" : Get_UOMCode = "Z"
            Case "MSF" : Get_UOMCode = "F"
            Case "ADMT" : Get_UOMCode = "A"
            Case "LT" : Get_UOMCode = "G"
            Case "CWT" : Get_UOMCode = "W"
            Case "SQF" : Get_UOMCode = "Q"
            Case "M3" : Get_UOMCode = "B"
            Case "FBM" : Get_UOMCode = "X"
            Case "MFBM" : Get_UOMCode = "Y"
        End Select
    End Function

    ''' <summary>
    ''' Reads tarewt for the type through cn, sending a Nothing TypeID as ""; no matching row
    ''' returns 0, and any error goes to ErrorHandler with 0 returned.
    ''' </summary>
    Public Function GetUnitTypeAdj(ByVal TypeID As String) As Double
        GetUnitTypeAdj = 0
        On Error GoTo GetUnitTypeAdjError
        Dim sql As String = "SELECT tarewt FROM unittype WITH (NOLOCK) where TypeID = @TypeID "
        cn.Open()
        Dim cmd As New SqlCommand(sql, cn)
        cmd.Parameters.AddWithValue("@TypeID", If(TypeID, ""))
        Dim dr As SqlDataReader = cmd.ExecuteReader()
        If Not dr.Read Then
            cn.Close()
            Exit Function
        End If
        ' CnvNum turns the raw column value into the Double result.
        GetUnitTypeAdj = CnvNum(dr.Item(0))
        cn.Close()
        Exit Function
GetUnitTypeAdjError:
        dr = Nothing
        ErrorHandler("LocalFunctions", "GetUnitTypeAdj", Err.Description, Err.Number)
    End Function

    ''' <summary>
    ''' An empty ID or no match returns ""; unlike CnvUnitName, the first matching UnitTypeList
    ''' entry wins because the loop exits on it.
    ''' </summary>
    Public Function GetUnitTypePropertySet(ByVal TypeID As String) As String
        GetUnitTypePropertySet = ""
        If TypeID = "" Then Exit Function
        For I As Integer = 0 To UBound(UnitTypeList)
            If Trim(UnitTypeList(I).TypeID) = TypeID Then
                GetUnitTypePropertySet = Trim(UnitTypeList(I).PropertySet)
                Exit Function
            End If
        Next
    End Function

    ''' <summary>
    ''' Looks up the tare weight stored for the current warehouse: UnitTypeWarehouse is joined to
    ''' CounterParty on the warehouse ID and filtered by CompanyNm equal to the trimmed
    ''' GWAREHOUSENM. No row for that warehouse, or any error, returns 0.
    ''' </summary>
    Public Function GetUnitTypeTareWt(ByVal TypeID As String) As Double
        GetUnitTypeTareWt = 0
        On Error GoTo GetUnitTypeTareWtError
        Dim sql As String
        sql = "SELECT TareWt FROM UnitTypeWarehouse WITH (NOLOCK) INNER JOIN CounterParty ON UnitTypeWarehouse.WarehouseID = CounterParty.CpID "
        sql = sql & " WHERE TypeID = @TypeID AND CompanyNm = @CompanyNm"
        cn.Open()
        Dim cmd As New SqlCommand(sql, cn)
        cmd.Parameters.AddWithValue("@TypeID", If(TypeID, ""))
        cmd.Parameters.AddWithValue("@CompanyNm", GWAREHOUSENM.Trim)
        Dim dr As SqlDataReader = cmd.ExecuteReader()
        If Not dr.Read Then
            cn.Close()
            Exit Function
        End If
        GetUnitTypeTareWt = CnvNum(dr.Item(0))
        cn.Close()
        Exit Function

GetUnitTypeTareWtError:
        dr = Nothing
        ErrorHandler("LocalFunctions", "GetUnitTypeTareWt", Err.Description, Err.Number)
    End Function

    ''' <summary>
    ''' Turns an ODBC-style string into an OLE DB one, e.g. "driver={SQL
    ''' Server};server=S1;database=D1;uid=U;pwd=P" becomes "Provider=SQLOLEDB;Data Source=S1;Initial
    ''' Catalog=D1;User ID=U;Password=P". These are plain substring replacements, so a matching word
    ''' inside a value is renamed as well.
    ''' </summary>
    Public Function SetRptConnection(ByVal valneFenConn As String) As String
        valneFenConn = Replace(valneFenConn, "driver={SQL Server};", "")
        valneFenConn = Replace(valneFenConn, Chr(34), "")
        valneFenConn = Replace(valneFenConn, "server", "Data Source")
        valneFenConn = Replace(valneFenConn, "database", "Initial Catalog")
        valneFenConn = Replace(valneFenConn, "uid", "User ID")
        valneFenConn = Replace(valneFenConn, "pwd", "Password")
        valneFenConn = "Provider=SQLOLEDB;" & valneFenConn
        Return valneFenConn
    End Function

    ''' <summary>
    ''' The tlComboBox list orders the units differently from the tlDropDown overload below; both
    ''' start with a selected blank entry.
    ''' </summary>
    Public Sub Fill_SheetSizeUOM(ByVal c As tlComboBox)
        c.Items.Clear()
        c.Items.Add("")
        c.Items.Add("CM")
        c.Items.Add("FT")
        c.Items.Add("IN")
        c.Items.Add("M")
        c.Items.Add("MM")
        c.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' Adds the first column of each SheetSize row after a blank entry; since the query is SELECT
    ''' *, that column depends on the table's column order. Selection is left empty (-1), unlike
    ''' Fill_SheetSizeChk, which selects the blank.
    ''' </summary>
    Public Sub Fill_SheetSizes(ByVal c As tlDropDown)
        c.Items.Clear()
        c.Items.Add("")
        Dim sql As String = "SELECT * FROM SheetSize WITH (NOLOCK) "
        cn.Open()
        Dim dr As SqlDataReader = New SqlCommand(sql, cn).ExecuteReader()
        While dr.Read
            c.Items.Add(Trim(CStr(dr.Item(0))))
        End While
        cn.Close()
        dr = Nothing
        c.SelectedIndex = -1
    End Sub

    ''' <summary>
    ''' When InvClass_RowCount is 0 the control is left untouched, old items included. Otherwise
    ''' every InvClass_Array slot up to UBound is added, not only RowCount entries; items go through
    ''' c.cb while the selection is cleared on c.
    ''' </summary>
    Public Sub Fill_InvClasses(ByVal c As iCombo)
        On Error GoTo Fill_InvClassesError
        If InvClass_RowCount = 0 Then Exit Sub
        c.cb.Items.Clear()
        c.cb.Items.Add("")
        For I As Integer = 0 To UBound(InvClass_Array)
            c.cb.Items.Add(Trim(InvClass_Array(I)))
        Next
        c.SelectedIndex = -1
        Exit Sub
Fill_InvClassesError:
        ErrorHandler("LocalFunctions", "Fill_InvClasses", Err.Description, Err.Number)
    End Sub

    ''' <summary>
    ''' Same rules as the iCombo overload, applied directly to the dropdown's items.
    ''' </summary>
    Public Sub Fill_InvClasses(ByVal c As tlDropDown)
        On Error GoTo Fill_InvClassesError
        If InvClass_RowCount = 0 Then Exit Sub
        c.Items.Clear()
        c.Items.Add("")
        For I As Integer = 0 To UBound(InvClass_Array)
            c.Items.Add(Trim(InvClass_Array(I)))
        Next
        c.SelectedIndex = -1
        Exit Sub
Fill_InvClassesError:
        ErrorHandler("LocalFunctions", "Fill_InvClasses", Err.Description, Err.Number)
    End Sub

    ''' <summary>
    ''' UltraComboEditor is emptied with c.Clear() instead of Items.Clear(); the blank entry is
    ''' selected.
    ''' </summary>
    Public Sub Fill_BasisWeightUOM(ByVal c As UltraComboEditor)
        c.Clear()
        c.Items.Add("")
        c.Items.Add("LB")
        c.Items.Add("GSM")
        c.Items.Add("PT")
        c.SelectedIndex = 0
    End Sub

    Public Sub Fill_BasisWeightUOM(ByVal c As tlDropDown)
        c.Items.Clear()
        c.Items.Add("")
        c.Items.Add("LB")
        c.Items.Add("GSM")
        c.Items.Add("PT")
        c.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' Diameter units, with the blank entry selected.
    ''' </summary>
    Public Sub Fill_DiameterUOM(ByVal c As tlDropDown)
        c.Items.Clear()
        c.Items.Add("")
        c.Items.Add("IN")
        c.Items.Add("CM")
        c.Items.Add("MM")
        c.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' Same list and order as Fill_DiameterUOM.
    ''' </summary>
    Public Sub Fill_CoreSizeUOM(ByVal c As tlDropDown)
        c.Items.Clear()
        c.Items.Add("")
        c.Items.Add("IN")
        c.Items.Add("CM")
        c.Items.Add("MM")
        c.SelectedIndex = 0
    End Sub

    Public Sub Fill_SheetSizeUOM(ByVal c As tlDropDown)
        c.Items.Clear()
        c.Items.Add("")
        c.Items.Add("IN")
        c.Items.Add("FT")
        c.Items.Add("CM")
        c.Items.Add("MM")
        c.Items.Add("M")
        c.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' Same query as Fill_SheetSizes, but the leading blank is selected so the control starts on
    ''' "no size".
    ''' </summary>
    Public Sub Fill_SheetSizeChk(ByVal c As tlDropDown)
        c.Items.Clear()
        c.Items.Add("")
        Dim sql As String = "SELECT * FROM SheetSize WITH (NOLOCK) "
        cn.Open()
        Dim dr As SqlDataReader = New SqlCommand(sql, cn).ExecuteReader()
        While dr.Read
            c.Items.Add(Trim(CStr(dr.Item(0))))
        End While
        cn.Close()
        dr = Nothing
        c.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' Same as the tlDropDown overload.
    ''' </summary>
    Public Sub Fill_SheetSizeChk(ByVal c As tlComboBox)
        c.Items.Clear()
        c.Items.Add("")
        Dim sql As String = "SELECT * FROM SheetSize WITH (NOLOCK) "
        cn.Open()
        Dim dr As SqlDataReader = New SqlCommand(sql, cn).ExecuteReader()
        While dr.Read
            c.Items.Add(Trim(CStr(dr.Item(0))))
        End While
        cn.Close()
        dr = Nothing
        c.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' Items go through c.cb, while the selection is set on c.
    ''' </summary>
    Public Sub Fill_SheetSizeChk(ByVal c As iCombo)
        c.cb.Items.Clear()
        c.cb.Items.Add("")
        Dim sql As String = "SELECT * FROM SheetSize WITH (NOLOCK) "
        cn.Open()
        Dim dr As SqlDataReader = New SqlCommand(sql, cn).ExecuteReader()
        While dr.Read
            c.cb.Items.Add(Trim(CStr(dr.Item(0))))
        End While
        cn.Close()
        dr = Nothing
        c.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' Same as the tlDropDown overload for eComboBox.
    ''' </summary>
    Public Sub Fill_SheetSizeChk(ByVal e As eComboBox)
        e.Items.Clear()
        e.Items.Add("")
        Dim sql As String = "SELECT * FROM SheetSize WITH (NOLOCK) "
        cn.Open()
        Dim dr As SqlDataReader = New SqlCommand(sql, cn).ExecuteReader()
        While dr.Read
            e.Items.Add(Trim(CStr(dr.Item(0))))
        End While
        cn.Close()
        dr = Nothing
        e.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' Length units, with the blank entry selected.
    ''' </summary>
    Public Sub Fill_LengthUOM(ByVal c As tlDropDown)
        c.Items.Clear()
        c.Items.Add("")
        c.Items.Add("FT")
        c.Items.Add("IN")
        c.Items.Add("M")
        c.Items.Add("MM")
        c.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' Same list and order as Fill_DiameterUOM.
    ''' </summary>
    Public Sub Fill_RollWidthUOM(ByVal c As tlDropDown)
        c.Items.Clear()
        c.Items.Add("")
        c.Items.Add("IN")
        c.Items.Add("CM")
        c.Items.Add("MM")
        c.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' Rebuilds the unit list according to the weight unit WtUOM, unless the list can stay as it
    ''' is.
    ''' </summary>
    Public Sub Fill_UOMwithMSF(ByVal c As UltraComboEditor, Optional ByVal WtUOM As String = "", Optional ByVal bAddMUOM As Boolean = False)
        Dim bHasPercent As Boolean = False
        If c.Items.Count >= 1 Then
            If Find_ComboItem(c, "%") >= 0 Then bHasPercent = True
        End If
        Dim sSelUOM As String
        If c.SelectedIndex <> -1 Then
            sSelUOM = c.SelectedItem.DisplayText
            ' If an item is selected and WtUOM is already in the list, the method returns without
            ' rebuilding, keeping the current items and selection.
            If Find_ComboItem(c, WtUOM) <> -1 Then Exit Sub
        End If
        c.Clear()
        ' Blank or "F%" gives the full list with no explicit selection; an each-type unit gives EA
        ' and MEA with EA selected; "SQF" or "M3" gives only that unit. Any other unit, e.g. "KG",
        ' gives ten weight and area units without EA and MEA, and the selection moves to "ST".
        Select Case WtUOM
            Case "", "F%"
                c.Items.Add("LBS")
                c.Items.Add("KG")
                c.Items.Add("ST")
                c.Items.Add("MT")
                c.Items.Add("EA")
                c.Items.Add("MSF")
                c.Items.Add("CSM")
                c.Items.Add("MSM")
                c.Items.Add("ADMT")
                c.Items.Add("LT")
                c.Items.Add("MEA")
                c.Items.Add("CWT")
            Case "EA", "E", "MEA"
                c.Items.Add("EA")
                c.Items.Add("MEA")
                c.SelectedIndex = 0
            Case "SQF", "M3"
                c.Items.Add(WtUOM)
                c.SelectedIndex = 0
            Case "FBM"
                c.Items.Add("FBM")
                ' "MFBM" is offered only when bAddMUOM is set.
                If bAddMUOM Then c.Items.Add("MFBM")
                c.SelectedIndex = 0
            Case Else
                c.Items.Add("LBS")
                c.Items.Add("KG")
                c.Items.Add("ST")
                c.Items.Add("MT")
                c.Items.Add("MSF")
                c.Items.Add("CSM")
                c.Items.Add("MSM")
                c.Items.Add("ADMT")
                c.Items.Add("LT")
                c.Items.Add("CWT")
                c.SelectedIndex = CInt(Find_ComboItem(c, "ST"))
        End Select
    End Sub

    ''' <summary>
    ''' The list is not cleared first, so repeated calls append the colors again. The first entry is
    ''' a single space rather than "", and double quotes are stripped from each color.
    ''' </summary>
    Public Sub Fill_Colors(ByVal c As iCombo)
        c.cb.Items.Add(" ")
        For I As Integer = 0 To UBound(ColorList)
            c.cb.Items.Add(StripOut(ColorList(I).Color, Chr(34)))
        Next
    End Sub

    ''' <summary>
    ''' Unlike the iCombo overload, the dropdown is cleared first.
    ''' </summary>
    Public Sub Fill_Colors(ByVal c As tlDropDown)
        c.Items.Clear()
        c.Items.Add(" ")
        For I As Integer = 0 To UBound(ColorList)
            c.Items.Add(StripOut(ColorList(I).Color, Chr(34)))
        Next
    End Sub

    ''' <summary>
    ''' Adds the first column of each Condition row through CnvText after a blank entry; no
    ''' selection is set afterwards.
    ''' </summary>
    Public Sub Fill_Conditions(ByVal c As iCombo)
        c.cb.Items.Clear()
        c.cb.Items.Add("")
        Dim dr As SqlDataReader
        Dim sql As String = "SELECT * FROM Condition WITH (NOLOCK) "
        cn.Open()
        dr = New SqlCommand(sql, cn).ExecuteReader()
        While dr.Read
            c.cb.Items.Add(CnvText(dr.Item(0)))
        End While
        dr = Nothing
        cn.Close()
    End Sub

    ''' <summary>
    ''' Same as the iCombo overload, applied to the combo's own items.
    ''' </summary>
    Public Sub Fill_Conditions(ByVal c As tlComboBox)
        c.Items.Clear()
        c.Items.Add("")
        Dim dr As SqlDataReader
        Dim sql As String = "SELECT * FROM Condition WITH (NOLOCK) "
        cn.Open()
        dr = New SqlCommand(sql, cn).ExecuteReader()
        While dr.Read
            c.Items.Add(CnvText(dr.Item(0)))
        End While
        dr = Nothing
        cn.Close()
    End Sub

    ''' <summary>
    ''' Same as the iCombo overload, applied to the dropdown's own items.
    ''' </summary>
    Public Sub Fill_Conditions(ByVal c As tlDropDown)
        c.Items.Clear()
        c.Items.Add("")
        Dim dr As SqlDataReader
        Dim sql As String = "SELECT * FROM Condition WITH (NOLOCK) "
        cn.Open()
        dr = New SqlCommand(sql, cn).ExecuteReader()
        While dr.Read
            c.Items.Add(CnvText(dr.Item(0)))
        End While
        dr = Nothing
        cn.Close()
    End Sub

End Module
