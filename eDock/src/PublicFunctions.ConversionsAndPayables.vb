Imports System.Data.SqlClient

Partial Module PublicFunctions
    ''' <summary>
    ''' Cleans a number typed with any separators and turns it into numeric text. The rightmost
    ''' character that is not a digit or "-" is taken as the decimal point, and every such character
    ''' to its left is dropped. For example, "1.234,5" becomes "1234.5", and with Dp = 2 the result
    ''' is "1234.50".
    ''' </summary>
    Public Function CnvNumStg(ByVal t As String, Optional ByVal Dp As Integer = 0) As String
        Dim c As String
        Dim LenStg As Integer
        Dim cPos As Integer
        Dim bFirstFlag As Boolean
        Dim CA As String

        On Error Resume Next

        t = t.Trim()
        LenStg = t.Length()
        bFirstFlag = True

        ' The scan runs right to left so the first separator met is the rightmost one. Cutting a
        ' character out only changes positions to its right, and those have already been visited.
        For cPos = LenStg - 1 To 0 Step -1
            CA = t.Substring(cPos, 1)

            If Not IsNumeric(CA) And CA <> "-" Then
                If bFirstFlag = False Then
                    t = t.Substring(0, cPos) & t.Substring(cPos + 1)
                Else
                    ' An inner space is kept rather than turned into ".", but it still clears
                    ' bFirstFlag. Any separator further left is then removed instead of becoming
                    ' the decimal point.
                    If Asc(CA) <> 32 Then
                        t = t.Substring(0, cPos) & "." & t.Substring(cPos + 1)
                    End If
                End If
                bFirstFlag = False

            End If
        Next cPos
        ' With Dp = 0 the text comes straight from Val, so "12.50" gives "12.5". With Dp above 0
        ' the format fixes the number of decimals and pads with zeros.
        If Dp = 0 Then
            c = Val(t)
        Else
            c = Format(Val(t), "#######0" & IIf(Dp > 0, ".", "") & New String("0", Dp))
        End If
        CnvNumStg = c
    End Function
    ''' <summary>
    ''' Turns short or long unit codes into one display name, so "L" and "LBS" both give "LBS". Any
    ''' code not listed gives "". GetUOMID maps most names back, but "ST" goes back to "S", not "T".
    ''' </summary>
    Public Function CnvUOM_Name(ByVal UOM As String) As Object
        Dim Retval As Object = ""
        Select Case UOM
            Case "FL"
                Retval = "(na)"
            Case "L", "LBS"
                Retval = "LBS"
            Case "K", "KG"
                Retval = "KG"
            Case "T", "S", "ST"
                Retval = "ST"
            Case "M"
                Retval = "MT"
            Case "E"
                Retval = "EA"
            Case "C"
                Retval = "CSM"
            Case "F"
                Retval = "MSF"
            Case "A"
                Retval = "ADMT"
            Case "G"
                Retval = "LT"
            Case "W"
                Retval = "CWT"
        End Select
        CnvUOM_Name = Retval
    End Function
    Public Function CnvUpperCase(ByVal KeyChar As String) As String

        CnvUpperCase = KeyChar.ToString.ToUpper
    End Function

    ''' <summary>
    ''' Pads on the right with spaces up to Fillr characters. A longer string comes back whole and
    ''' is never cut.
    ''' </summary>
    Public Function Filler(ByVal Strg As String, ByVal Fillr As Integer) As String
        Dim ln As Integer = Strg.Length
        If ln < Fillr Then
            Filler = Strg & New String(" ", Fillr - ln)
        Else
            Filler = Strg
        End If
    End Function
    ''' <summary>
    ''' The call is late-bound, so any object with a SelectAll method works. An object without one
    ''' raises a run-time error.
    ''' </summary>
    Public Sub SelectAll(ByVal c As Object)
        c.SelectAll()
    End Sub

    ''' <summary>
    ''' A ticket number of 0 returns False without reaching the database. Otherwise cn2 must be
    ''' closed on entry, because it is opened here and closed again after the call.
    ''' </summary>
    Public Function IsFreightPaid(ByVal ScaleTicketNo As Integer, ByVal CpID As String) As Boolean
        If IsNothing(ScaleTicketNo) Then ScaleTicketNo = 0
        If IsNothing(CpID) Then CpID = ""

        IsFreightPaid = False

        If ScaleTicketNo = 0 Then Exit Function

        Dim cmd As New SqlClient.SqlCommand
        With cmd
            .Connection = cn2
            ' A CommandTimeout of 0 lets the procedure run with no time limit.
            .CommandTimeout = 0
            cn2.Open()
            With cmd
                .CommandType = CommandType.StoredProcedure
                .CommandText = "q_IsScaleTicketFreightPaid"
                .Parameters.AddWithValue("@ScaleTicketNo", ScaleTicketNo)
                .Parameters.AddWithValue("@CPID", CpID)
                Dim ParamOut = New SqlClient.SqlParameter("@ReturnID", 0)
                ParamOut.Direction = ParameterDirection.Output
                ParamOut.SqlDbType = SqlDbType.Int
                .Parameters.Add(ParamOut)
            End With
            cmd.ExecuteNonQuery()
            ' CBool makes any nonzero output count as paid. IsCarrierPaid accepts only the value
            ' 1.
            IsFreightPaid = CBool(cmd.Parameters("@ReturnID").Value)
            cn2.Close()
        End With
    End Function
    ''' <summary>
    ''' A blank BuySellNo returns False without a query. Any error is passed to General.ErrorHandler
    ''' and also gives False.
    ''' </summary>
    Public Function IsCarrierPaid(ByVal BuySellNo As String, ByVal CPID As String) As Boolean
        Dim rv As Boolean = False
        Try
            If BuySellNo.Trim <> "" Then
                Dim sProc As New SqlClient.SqlCommand("q_IsCarrierPaid", cn2)
                With sProc
                    .CommandType = CommandType.StoredProcedure
                    .Parameters.AddWithValue("@BuySellNo", BuySellNo)
                    .Parameters.AddWithValue("@CPID", CPID)
                    Dim ParamOut = New SqlClient.SqlParameter("@ReturnID", 0)
                    ParamOut.Direction = ParameterDirection.Output
                    ParamOut.SqlDbType = SqlDbType.Int
                    .Parameters.Add(ParamOut)
                End With
                cn2.Open()
                sProc.ExecuteNonQuery()
                rv = IIf(sProc.Parameters("@ReturnID").Value = 1, True, False)
                cn2.Close()
            End If
        Catch ex As Exception
            General.ErrorHandler("PublicFunctions", "IsCarrierPaid", ex.Message, 1, ex)
        End Try
        IsCarrierPaid = rv
    End Function

#Region "Conversion Functions"
    ''' <summary>
    ''' Checks m/d/y text by building the date and formatting it back. The input is accepted only if
    ''' it equals one of the formatted forms. Text with no "/" passes only when it contains a ".".
    ''' </summary>
    Function CheckDate(ByVal Dt As Object) As Boolean
        On Error Resume Next
        Dim sDate As String
        Dim d1, d2, d3, d4, d5 As String
        Dim m, dy, yr, Jul As Integer
        Dim Pos As Integer

        CheckDate = False
        sDate = Trim(Dt)
        If Dt = "" Then Exit Function

        Pos = InStr(sDate, "/")
        If Pos = 0 Then
            If InStr(sDate, ".") Then
                CheckDate = True
            End If

        Else
            m = Val(Mid(sDate, 1, Pos - 1))

            sDate = Mid(Dt, Pos + 1)
            Pos = InStr(sDate, "/")
            If Pos = 0 Then Exit Function
            dy = Val(Mid(sDate, 1, Pos - 1))
            d1 = Mid(sDate, Pos + 1)

            ' A two-digit year is read as 20xx, so "1/5/79" gives 2079 and is not rejected by the
            ' 1980 floor.
            If Len(d1) = 2 Then
                d1 = "20" & d1
            End If

            yr = Val(d1)

            If yr < 1980 Or yr > 9999 Then
                Exit Function
            End If

            ' DateSerial rolls an out-of-range day or month forward. For example, 2/30/2024
            ' becomes 3/1/2024, none of the formatted forms then match "2/30/2024", and the date
            ' is rejected.
            Jul = DateSerial(yr, m, dy).ToOADate
            Dim Dtx = Dt
            Dtx = Dtx.ToString().Replace("/", "")

            d1 = Format(Date.FromOADate(Jul), "MM/dd/yy")
            d2 = Format(Date.FromOADate(Jul), "MM/dd/yyyy")
            d3 = Format(Date.FromOADate(Jul), "M/d/yy")
            d4 = Format(Date.FromOADate(Jul), "M/d/yyyy")
            d5 = Format(Date.FromOADate(Jul), "Mdyyyy")

            ' Dtx with its slashes removed is compared against "Mdyyyy", so "2/5/2024" and
            ' "252024" both match.
            If Dt = d1 Or Dt = d2 Or Dt = d3 Or Dt = d4 Or Dtx = d5 Then CheckDate = True

        End If
    End Function
    ''' <summary>
    ''' A DBNull becomes False. Any other value goes through late-bound conversion to Boolean.
    ''' </summary>
    Function CnvBit(ByVal bln) As Boolean
        If IsDBNull(bln) Then
            CnvBit = False
        Else
            CnvBit = bln
        End If
    End Function
    Function CnvText(ByVal stg) As String
        If stg Is Nothing Then
            CnvText = ""
        Else
            If IsDBNull(stg) Then
                CnvText = ""
            Else
                CnvText = stg
            End If
        End If

    End Function
    Function CnvDate(ByVal dt As Object, Optional ByVal DtFmt As String = "d") As String
        If IsDBNull(dt) Then
            CnvDate = ""
        Else
            CnvDate = String.Format("{0:" & DtFmt & "}", dt)
        End If
    End Function
    ''' <summary>
    ''' DBNull and blank text both give 0. Other text is converted implicitly, so non-numeric text
    ''' raises an error. Check_PostedPayables relies on the DBNull case.
    ''' </summary>
    Public Function CnvNum(ByVal n) As Double
        If IsDBNull(n) Then
            CnvNum = 0
        ElseIf Trim(n) = "" Then
            CnvNum = 0
        Else
            CnvNum = n
        End If
    End Function
#End Region

    ''' <summary>
    ''' StartPosition takes effect only when the form is shown, so calling this on a visible form
    ''' has no effect.
    ''' </summary>
    Public Sub CenterForm(ByVal frm_Generic As Form)
        frm_Generic.StartPosition = FormStartPosition.CenterScreen
    End Sub

#Region "Mask Functions"
    Public Function SQLDateMask(ByVal dt As String) As String
        dt = FormatDate(dt, "mm/dd/yyyy")
        SQLDateMask = dt
    End Function
    ''' <summary>
    ''' The result is inverted: True means the key should be rejected, which suits a KeyPress
    ''' handler's Handled flag. The decimal key is whatever GDECIMALFORMAT holds.
    ''' </summary>
    Public Function NumberMask(ByVal KeyAscii As Char, _
                                Optional ByVal bDisallowNegatives As Boolean = False, _
                                Optional ByVal bDisallowDecimal As Boolean = False, _
                                Optional ByVal bAllowRange As Boolean = False) As Boolean
        If Char.IsNumber(KeyAscii) Or Char.IsControl(KeyAscii) _
            Or (Not bDisallowDecimal And KeyAscii = GDECIMALFORMAT) _
            Or (Not bDisallowNegatives And KeyAscii = "-") _
            Or (bAllowRange And Asc(KeyAscii) = 8) Then
            NumberMask = False
        Else
            NumberMask = True
        End If
    End Function

#End Region

    Function Check_DeliveryPayable(ByVal BSNo As String, ByVal ItemID As String) As Boolean


        Dim RetVal As Boolean = False

        If (BSNo = "" Or BSNo = "(NEW)" Or ItemID = "") Then Exit Function

        Dim cmd_ As SqlClient.SqlCommand

        Try
            cmd_ = New SqlClient.SqlCommand("q_CheckPayableXP", cn2)
            cmd_.CommandType = CommandType.StoredProcedure
            cmd_.CommandTimeout = 90
            cmd_.Parameters.Add("@iBuySellNo", SqlDbType.VarChar)
            cmd_.Parameters.Item("@iBuySellNo").Value = BSNo
            cmd_.Parameters.Add("@iItemID", SqlDbType.Int)
            ' ItemID is text going into an Int parameter, so it is converted only at execution.
            ' Text that is not numeric fails there and ends in the Catch.
            cmd_.Parameters.Item("@iItemID").Value = ItemID
            cmd_.Parameters.Add("@ReturnID", SqlDbType.Int)
            cmd_.Parameters.Item("@ReturnID").Direction = ParameterDirection.Output

            cn2.Open()
            cmd_.ExecuteNonQuery()
            Dim retid As Long = cmd_.Parameters("@ReturnID").Value
            cmd_ = Nothing

            cn2.Close()

            RetVal = IIf(retid > 0, True, False)


        Catch exp As Exception
            cmd_ = Nothing
            ' cn2 is closed here so the next helper's Open on the shared connection does not
            ' throw.
            If cn2.State = ConnectionState.Open Then cn2.Close()

            If Err.Number Then
                General.ErrorHandler("LocalFunctions", "Check_DeliveryPayable", Err.Description, Err.Number, Nothing)
            End If
        End Try

        Return RetVal
    End Function


    Function Check_PostedPayables(ByVal BsNo As String) As Boolean
        Dim cmd_ As SqlClient.SqlCommand

        Dim LRetSt As Long

        Check_PostedPayables = False


        Try
            If BsNo = "" Or BsNo = "(NEW)" Then Exit Function
            ' "0" is sent as an empty BuySellNo, while "" and "(NEW)" have already returned False.
            If BsNo = "0" Then BsNo = ""

            cmd_ = New SqlClient.SqlCommand("q_CheckPostedPayables", cn2)
            cmd_.CommandType = CommandType.StoredProcedure
            cmd_.CommandTimeout = 90


            Dim paramBS = New SqlClient.SqlParameter("@BuySellNo", SqlDbType.VarChar)
            paramBS.Direction = ParameterDirection.Input
            paramBS.Value = BsNo
            Dim paramRet = New SqlClient.SqlParameter("@ReturnID", SqlDbType.Int)
            paramRet.Direction = ParameterDirection.Output

            cmd_.Parameters.Add(paramBS)
            cmd_.Parameters.Add(paramRet)

            cn2.Open()

            cmd_.ExecuteNonQuery()

            ' A null output is read as 0 through CnvNum, and only a nonzero value counts as
            ' posted.
            LRetSt = CnvNum(paramRet.Value)

            Check_PostedPayables = IIf(LRetSt <> 0, True, False)

            cmd_ = Nothing

            cn2.Close()

        Catch exp As Exception

            cmd_ = Nothing

            If cn2.State = ConnectionState.Open Then cn2.Close()

            If Err.Number Then
                General.ErrorHandler("LocalFunctions", "Check_PostedPayables", Err.Description, Err.Number, Nothing)
            End If
        End Try
    End Function

#Region "Customer Receipt Functions"
    ''' <summary>
    ''' "(" and any unlisted status give "(n/a)". "B" and "T" both read as Setup.
    ''' </summary>
    Public Function CnvShipStatus_Name(ByVal ShippingStatus As String) As Object
        Dim Retval As Object = "(n/a)"
        Select Case ShippingStatus
            Case "(" : Retval = "(n/a)"
            Case "B", "T" : Retval = "Setup"
            Case "D" : Retval = "Dispatched"
            Case "S" : Retval = "Shipped"
        End Select
        CnvShipStatus_Name = Retval
    End Function

    ''' <summary>
    ''' An unlisted letter gives 0, the same as "N".
    ''' </summary>
    Public Function ConvertParity(ByVal Parity As String) As Integer
        Dim reValue As Integer = 0
        Select Case Parity
            Case "N"
                reValue = 0
            Case "O"
                reValue = 1
            Case "E"
                reValue = 2
            Case "M"
                reValue = 3
            Case "S"
                reValue = 4
        End Select
        Return reValue
    End Function
    Public Function GetBWVendor(ByVal Key As String) As String
        GetBWVendor = ""
        Dim strSQL As String
        Dim vndID As String = ""
        Dim vndName As String = ""
        Dim vndDomain As String = ""
        Try
            ' The text calls the procedure with @Key as a plain command, and a null Key is sent as
            ' "".
            strSQL = "q_GetBWCounterparty @Key"
            Dim cmdSQL As New SqlClient.SqlCommand(strSQL, cn2)
            cmdSQL.Parameters.AddWithValue("@Key", If(Key, ""))
            cn2.Open()
            Dim rsSQL As SqlClient.SqlDataReader = cmdSQL.ExecuteReader()
            If rsSQL.Read() Then
                vndID = CnvText(rsSQL(0))
                vndName = CnvText(rsSQL(1))
                vndDomain = CnvText(rsSQL(2))
            End If
            rsSQL.Close()
            rsSQL = Nothing
            cmdSQL = Nothing
            cn2.Close()
            ' The three fields are joined by tabs, so callers split on vbTab. No row gives two
            ' tabs only, and an error leaves the result "".
            GetBWVendor = vndID & vbTab & vndName & vbTab & vndDomain
        Catch ex As Exception
            General.ErrorHandler("LocalFunctions", "GetBWVendor", Err.Description, Err.Number, Nothing)
        End Try
    End Function

#End Region

    ''' <summary>
    ''' Undoes EnCrypt with the same salasana. Each step mirrors EnCrypt's step for the same
    ''' position, with the signs reversed.
    ''' </summary>
    Public Function DeCrypt(ByVal texti, ByVal salasana) As String
        On Error Resume Next
        Dim p, koti, a, b As Integer
        Dim suurina, OrdASC, n, tekstis As String
        Dim d, duti

        For p = 1 To Len(salasana)

            d = Asc(Mid(salasana, p, 1))
            koti = koti + d

        Next

        ' The key becomes one small number: its character codes are summed, then scaled by 0.1 / 6
        ' and truncated. For example, "AB" gives 65 + 66 = 131, and Int(2.18) = 2.
        koti = Int(koti * 0.1 / 6)
        salasana = koti
        b = 0

        For a = 1 To Len(texti)
            d = Asc(Mid(texti, a, 1))
            b = b + 1

            ' b runs 1, 2, 3, 4, 5, 0 and then repeats, so every sixth character uses the same
            ' offset.
            If b = 6 Then b = 0

            koti = 0

            If b = 0 Then koti = d + (salasana - 2)
            If b = 1 Then koti = d - (salasana - 5)
            If b = 2 Then koti = d + (salasana - 4)
            If b = 3 Then koti = d - (salasana - 2)
            If b = 4 Then koti = d + (salasana - 3)
            If b = 5 Then koti = d - (salasana - 5)

            koti = koti - b
            duti = duti & Chr(koti)

        Next

        DeCrypt = duti

    End Function

    ''' <summary>
    ''' Shifts each character by an offset that depends on the key number and on b. For key "AB"
    ''' (number 2), the first character gets 2 - 5 + 1 = -2, so "A" (65) becomes "?" (63).
    ''' </summary>
    Public Function EnCrypt(ByVal texti, ByVal salasana) As String
        On Error Resume Next
        Dim p, koti, a, b As Integer
        Dim suurina, OrdASC, n, tekstis As String
        Dim d, duti

        For p = 1 To Len(salasana)

            d = Asc(Mid(salasana, p, 1))
            koti = koti + d

        Next

        koti = Int(koti * 0.1 / 6)
        salasana = koti
        b = 0

        For a = 1 To Len(texti)

            d = Asc(Mid(texti, a, 1))
            b = b + 1

            If b = 6 Then b = 0
            koti = 0
            If b = 0 Then koti = d - (salasana - 2)
            If b = 1 Then koti = d + (salasana - 5)
            If b = 2 Then koti = d - (salasana - 4)
            If b = 3 Then koti = d + (salasana - 2)
            If b = 4 Then koti = d - (salasana - 3)
            If b = 5 Then koti = d + (salasana - 5)
            ' Adding b here is what DeCrypt removes with koti - b. Changing either one alone
            ' breaks the round trip.
            koti = koti + b
            duti = duti & Chr(koti)
        Next

        EnCrypt = duti
    End Function

End Module
