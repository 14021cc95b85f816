' Shared helpers for a desktop application: date patterns taken from the current culture, date and
' time display, splitting of delimited strings, keystroke filters, file name cleanup, length and
' weight unit conversion, and small lookups over the shared connections cn and cn2.
' GetSysDateFormat stores the culture's patterns in GSHORTDATEFORMAT, G2DGTYRSHTDTFORMAT,
' GLONGDATEFORMAT and GDATESEPARATOR, and CnvIntlDate reads GSHORTDATEFORMAT, so the first must
' run before dates are shown. GetField and GetFieldCount carry the date-pattern rewrite, the AM/PM
' detection and the user name split. Each database helper opens and closes its connection itself,
' so that connection must be closed when the helper is called.
Partial Module PublicFunctions
    Public Sub GetSysDateFormat()
        Dim RegShortDate As String
        Dim RegLongDate As String
        Dim RegDateSep As String
        Dim RegStgDate As String
        Dim I As Integer

        ' All three values come from the current thread's culture, so the stored formats follow
        ' the culture in effect when this runs.
        RegShortDate = System.Threading.Thread.CurrentThread.CurrentCulture.DateTimeFormat.ShortDatePattern
        RegLongDate = System.Threading.Thread.CurrentThread.CurrentCulture.DateTimeFormat.LongDatePattern
        RegDateSep = System.Threading.Thread.CurrentThread.CurrentCulture.DateTimeFormat.DateSeparator

        For I = 0 To GetFieldCount(RegShortDate, RegDateSep)
            RegStgDate = GetField(RegShortDate, I, RegDateSep)
            ' Single-letter month and day parts are widened to two digits and a two-digit year to
            ' four. Only the month test ignores case; "d" and "yy" must match exactly.
            If UCase(RegStgDate) = "M" Then
                RegShortDate = ReplaceField(RegShortDate, I, "MM", RegDateSep)
            ElseIf RegStgDate = "d" Then
                RegShortDate = ReplaceField(RegShortDate, I, "dd", RegDateSep)
            ElseIf RegStgDate = "yy" Then
                RegShortDate = ReplaceField(RegShortDate, I, "yyyy", RegDateSep)
            End If
        Next

        ' Strips the weekday prefix and the literal "'den '" text from the long pattern; Trim
        ' below removes the space they leave.
        RegLongDate = Replace(RegLongDate, "dddd,", "")
        RegLongDate = Replace(RegLongDate, "'den '", "")

        GDATESEPARATOR = RegDateSep
        GSHORTDATEFORMAT = RegShortDate
        ' The two-digit-year variant is derived from the already widened pattern, so it only
        ' differs where a "yyyy" part exists.
        G2DGTYRSHTDTFORMAT = Replace(RegShortDate, "yyyy", "yy")
        GLONGDATEFORMAT = Trim(RegLongDate)
    End Sub

#Region "Date"
    ''' <summary>
    ''' Formats the date part with the stored short pattern and optionally appends a time. DBNull,
    ''' Nothing or blank input returns an empty string instead of failing.
    ''' </summary>
    Public Function CnvIntlDate(ByVal Dt As Object,
                       Optional ByVal YrDisplayDigits As Integer = 4,
                       Optional ByVal bDisplayTime As Boolean = False) _
                           As String
        ' Controls up to 4 digit year, but no more than Long Date format
        Dim ShortDisplay As String
        Dim TimeDisplay As String
        Dim sgShortFmt As String
        Dim ReturnDate As String

        ShortDisplay = ""
        TimeDisplay = ""
        ReturnDate = ""

#Region "AssignDefaultDateFormat"
        If IsDBNull(Dt) Then
            Dt = ""
        Else
            Dt = Trim(CType(Dt, String))
        End If

        If Dt = "" Then
            Return ReturnDate
        End If

        sgShortFmt = GSHORTDATEFORMAT

        ' Any digit count other than 4 switches to a two-digit year; nothing wider than four
        ' digits is possible.
        If YrDisplayDigits <> 4 Then
            sgShortFmt = Replace(sgShortFmt, "yyyy", "yy")
        End If

        ' DateValue keeps only the date portion, so a time in Dt never reaches this part of the
        ' result.
        ShortDisplay = Format(DateValue(Trim(Dt)), sgShortFmt)

        TimeDisplay = ""
        If bDisplayTime Then
            Dim TimeFmt As String

            ' With no global time format set, the default 12-hour pattern sends the code down the
            ' "tt" branch.
            TimeFmt = IIf(GTIMEFORMAT <> "", GTIMEFORMAT, "h:mm:ss tt")

            ' For 12-hour patterns the time is built by hand: hour 0 shows as 12, hours above 12
            ' drop by 12 (13 becomes 1), and minutes and seconds get a leading zero.
            If InStr(TimeFmt, "tt") > 0 Then
                Dim hr As Integer
                Dim min As String
                Dim sec As String
                Dim hour12 As String
                Dim GetAMPM As String
                Dim AMPM As String

                hr = CnvStgNum(Hour(Dt))
                If hr = 0 Then hr = 12
                min = Minute(Dt)
                If CnvStgNum(min) < 10 Then min = "0" & min
                sec = Second(Dt)
                If CnvStgNum(sec) < 10 Then sec = "0" & sec

                hour12 = IIf(hr > 12, hr - 12, hr)
                ' The third colon-separated field holds the seconds plus any suffix: "3:04:05 PM"
                ' gives "05 PM", so the text suffix wins. A 24-hour "13:04:05" gives "05", so the
                ' hour decides and 13 yields " PM". "13:04" has no third field and gets no suffix.
                GetAMPM = GetField(Dt, 3, ":")
                If GetAMPM = "" Then
                    AMPM = ""
                ElseIf InStr(1, GetAMPM, "AM") >= 1 Then
                    AMPM = " AM"
                ElseIf InStr(1, GetAMPM, "PM") >= 1 Then
                    AMPM = " PM"
                Else
                    AMPM = " " & IIf(Hour(Dt) >= 12, "PM", "AM")
                End If
                TimeDisplay = hour12 & ":" & min & ":" & sec & AMPM
            Else
                TimeDisplay = Format(Dt, TimeFmt)
            End If
        End If

        ' A blank time part adds nothing, so there is no trailing space.
        ReturnDate = ShortDisplay & IIf(Trim(TimeDisplay) = "", "", " " & TimeDisplay)

        CnvIntlDate = ReturnDate

    End Function
#End Region

#End Region

#Region "Controls"
    ''' <summary>
    ''' Adds the first column of every TradeType row to the combo; existing items are kept, so
    ''' calling it twice duplicates entries.
    ''' </summary>
    Public Sub Fill_TradeTypes(c As Infragistics.Win.UltraWinEditors.UltraComboEditor)
        Dim sqlstring As String
        Dim da As SqlClient.SqlCommand
        Dim dr As SqlClient.SqlDataReader

        sqlstring = "SELECT * FROM TradeType WITH (NOLOCK) "

        da = New SqlClient.SqlCommand(sqlstring, cn)
        cn.Open()
        dr = da.ExecuteReader()


        While dr.Read
            c.Items.Add(CnvText(dr.Item(0)))
        End While
        dr = Nothing

        cn.Close()
    End Sub

#End Region


#Region "StringChangeFormat"

    ''' <summary>
    ''' Keystroke filter that passes backspace (8) and digits 0 to 9 and returns an empty string for
    ''' every other key.
    ''' </summary>
    Public Function NumericCase(ByVal KeyChar As String) As String
        Dim KeyCode As Integer
        NumericCase = ""
        KeyCode = Asc(KeyChar)
        Select Case KeyCode
            Case 8, 48 To 57
                NumericCase = KeyChar
            Case Else
                NumericCase = ""
        End Select
    End Function

    ''' <summary>
    ''' Same filter as NumericCase but also lets through the minus sign (45) and the decimal point
    ''' (46) for price entry.
    ''' </summary>
    Public Function NumericCasePrice(ByVal KeyChar As String) As String
        Dim KeyCode As Integer
        NumericCasePrice = ""
        KeyCode = Asc(KeyChar)
        Select Case KeyCode
            Case 8, 45, 46, 48 To 57
                NumericCasePrice = KeyChar
            Case Else
                NumericCasePrice = ""
        End Select

    End Function

#End Region

#Region "File Function"
    ''' <summary>
    ''' Returns vbTrue (-1) or vbFalse (0) as an Integer, not a Boolean. Because errors resume, a
    ''' failing Dir call leaves the length at 0 and reports no file.
    ''' </summary>
    Public Function FileExists(ByVal strPath As String) As Integer
        Dim lngLen As Long
        'Initialize errro handling.
        On Error Resume Next

        'Get length of file, return value of 0 = no file.
        lngLen = Len(Dir(strPath))

        If lngLen = 0 Then
            FileExists = vbFalse
        Else
            FileExists = vbTrue
        End If
    End Function

    ''' <summary>
    ''' Builds a path in the user's temp folder from a sanitized name. If an exception occurs, a
    ''' message box is shown and the function returns Nothing.
    ''' </summary>
    Public Function TempFile(ByVal TmpFile As String) As String
        Try
            Dim TmpDir As String

            ' GetTempPath ends with a directory separator, so plain concatenation yields a valid
            ' path.
            TmpDir = System.IO.Path.GetTempPath
            If TmpDir.Length > 0 Then
                TempFile = Trim(TmpDir) & FixFileName(TmpFile)
            Else
                TempFile = FixFileName(TmpFile)
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Function


    ''' <summary>
    ''' Characters that are illegal or awkward in file names become "-", and brackets, commas, angle
    ''' brackets and double quotes are removed. Spaces and dots stay, so "A/B (1).txt" becomes "A-B
    ''' 1.txt".
    ''' </summary>
    Public Function FixFileName(ByVal FileName As String) As String
        On Error GoTo ErrorHandler

        FileName = Replace(FileName, "/", "-")
        FileName = Replace(FileName, "\", "-")
        FileName = Replace(FileName, "*", "-")
        FileName = Replace(FileName, "@", "-")
        FileName = Replace(FileName, ":", "-")
        FileName = Replace(FileName, "*", "-")
        FileName = Replace(FileName, "&", "-")
        FileName = Replace(FileName, "^", "-")
        FileName = Replace(FileName, "%", "-")
        FileName = Replace(FileName, "`", "-")
        FileName = Replace(FileName, ";", "-")
        FileName = Replace(FileName, "+", "-")
        FileName = Replace(FileName, "=", "-")
        FileName = Replace(FileName, "?", "-")
        FileName = Replace(FileName, "#", "-")
        FileName = Replace(FileName, "$", "-")
        FileName = Replace(FileName, "!", "-")
        FileName = Replace(FileName, "^", "")
        FileName = Replace(FileName, "(", "")
        FileName = Replace(FileName, ")", "")
        FileName = Replace(FileName, ",", "")
        FileName = Replace(FileName, ">", "")
        FileName = Replace(FileName, "<", "")
        FileName = Replace(FileName, Chr(34), "")

        FixFileName = FileName
        Exit Function

ErrorHandler:
        ErrorHandler("PublicFunctions", "FixFileName", Err.Description, Err.Number)
    End Function

#End Region

#Region "Nt Domain User Name"
    ''' <summary>
    ''' Returns the Windows logon name in upper case without its domain: "DOMAIN\USER" becomes
    ''' "USER", and a name with no backslash is returned whole.
    ''' </summary>
    Function NTDomainUserName() As String
        Dim NT_DomainUser As String

        ' Get current user and convert to name and domain.
        NT_DomainUser = System.Security.Principal.WindowsIdentity.GetCurrent.Name.ToString.ToUpper.Trim
        If InStr(NT_DomainUser, "\") > 0 Then
            NT_DomainUser = GetField(NT_DomainUser, 2, "\")

        End If

        Return NT_DomainUser
    End Function
#End Region

#Region "Conversion"
    ''' <summary>
    ''' Converts between the codes "IN", "CM" and "MM". Any unknown source or target code returns
    ''' the length unchanged. Inch values are divided by the reciprocal factor, so 10 IN to CM is 10
    ''' / 0.393701, about 25.4.
    ''' </summary>
    Public Function CnvToLengthUOM(ByVal Length As Double, ByVal srcUOM As String, ByVal targetUOM As String) As Double
        CnvToLengthUOM = Length

        If srcUOM = "IN" Then
            Select Case targetUOM
                Case "CM"
                    CnvToLengthUOM = Length / 0.393701 '2.54
                Case "MM"
                    CnvToLengthUOM = Length / 0.0393701 '25.4
                Case "IN"
                    CnvToLengthUOM = Length
            End Select
        End If

        If srcUOM = "CM" Then
            Select Case targetUOM
                Case "CM"
                    CnvToLengthUOM = Length
                Case "MM"
                    CnvToLengthUOM = Length / 0.01 '10
                Case "IN"
                    CnvToLengthUOM = Length / 2.54
            End Select
        End If

        If srcUOM = "MM" Then
            Select Case targetUOM
                Case "CM"
                    CnvToLengthUOM = Length / 10.0
                Case "MM"
                    CnvToLengthUOM = Length
                Case "IN"
                    CnvToLengthUOM = Length / 25.4
            End Select
        End If

    End Function
#End Region

#Region "Multiple UOM"
    ''' <summary>
    ''' Scales a quantity into a common base unit by its unit code; each code in a Case list shares
    ''' one factor. A quantity of 3 coded "ST" becomes 6000. Codes that are not listed pass through
    ''' unchanged and so already count as base.
    ''' </summary>
    Public Function CnvToBaseQtyUOM(ByVal Qty As Double,
                                         ByVal QtyUOM As String) _
        As Double

        Dim BaseUoM As Double

        BaseUoM = Qty

        Select Case QtyUOM
            Case "ST", "TON", "T", "S", "TONS", "NT" 'TON, TONS, T, S
                BaseUoM = Qty * 2000
            Case "KILO", "K", "KILOS", "KG"
                BaseUoM = Qty * 2.2046
            Case "MT", "M", "MTS", "ADMT", "A", "Z"
                BaseUoM = Qty * 2204.6
            Case "LT", "G"
                BaseUoM = Qty * 2240
            Case "CBM", "B", "M3" '35.314 feet3 = 1 meter3    '0.0283168 meter3 = 1 ft 3  
                BaseUoM = Qty / 0.0023598
        End Select

        Return BaseUoM
    End Function

    ''' <summary>
    ''' Converts in two steps through the base unit, so any pair of codes known to both base
    ''' functions can be converted.
    ''' </summary>
    Public Function CnvToUom(ByVal WeightValue As Double, ByVal ScrUOM As String, ByVal DstUOM As String) As Double
        Dim BaseQty As Double

        BaseQty = CnvToBaseQtyUOM(WeightValue, ScrUOM)
        CnvToUom = CnvFromBaseQtyUOM(BaseQty, DstUOM)

        ' Rounding only applies when the result has a fractional part: MT keeps 5 decimals, KG 2,
        ' and LBS or L round to a whole number, so about 3306.9 ends as 3307. Math.Round rounds
        ' midpoints to even.
        If (DstUOM = "LBS" Or DstUOM = "L" Or DstUOM = "MT" Or DstUOM = "KG") And CnvToUom - Fix(CnvToUom) <> 0 Then
            If DstUOM = "MT" Then
                CnvToUom = Math.Round(CnvNum(Format(CnvToUom, "#.####0")), 5)
            ElseIf DstUOM = "KG" Then
                CnvToUom = Math.Round(CnvNum(Format(CnvToUom, "##0.00")), 2)
            Else
                CnvToUom = Math.Round(CnvNum(Format(CnvToUom, "#.00000")), 0)
            End If
        End If

        ' KG is rounded to 2 decimals again on every path, which also covers whole results skipped
        ' above.
        If DstUOM = "KG" Then
            CnvToUom = Math.Round(CnvNum(Format(CnvToUom, "##0.00")), 2)
        End If

    End Function
#End Region

#Region "Is Supplier Paid Scale Ticket"
    Public Function IsSupplierPaid(ByVal ScaleTicketNo As Integer) As Boolean
        IsSupplierPaid = False

        Try
            If ScaleTicketNo <> 0 Then

                Dim cm As New SqlClient.SqlCommand("q_IsScaleTicketSupplierPaid", cn2)
                cm.CommandType = CommandType.StoredProcedure


                cm.Parameters.AddWithValue("@ScaleTicketNo", ScaleTicketNo)

                'ADD OUTPUT PARAMETER
                Dim p As New SqlClient.SqlParameter("@ReturnID", 0)
                p.Direction = ParameterDirection.Output
                p.SqlDbType = SqlDbType.Int

                cm.Parameters.Add(p)

                cn2.Open()
                cm.ExecuteNonQuery()
                ' A failure before this point leaves the result at False after the error is
                ' reported.
                IsSupplierPaid = IIf(p.Value = 1, True, False)
                cn2.Close()

            End If
        Catch ex As Exception
            ErrorHandler("PublicFunctions", "IsSupplierPaid", ex.Message, 1, ex)
        End Try

    End Function
#End Region


#Region "Get Default Exp A/C"
    ''' <summary>
    ''' Returns the first column of the first row, trimmed, or an empty string when no row comes
    ''' back or an error is reported.
    ''' </summary>
    Public Function GetDefaultExpAc(ByVal CPID As String) As String
        GetDefaultExpAc = ""

        Try
            cn.Open()

            Dim cm As New SqlClient.SqlCommand("q_GetDefaultExpAC @CPID", cn)
            ' A Nothing CPID is sent as an empty string, since AddWithValue cannot infer a type
            ' from Nothing.
            cm.Parameters.AddWithValue("@CPID", If(CPID, ""))
            Dim reader As SqlClient.SqlDataReader

            reader = cm.ExecuteReader()
            If reader.Read Then
                GetDefaultExpAc = reader(0).ToString.Trim
            End If
            reader.Close()

            cn.Close()
        Catch ex As Exception
            ErrorHandler("PublicFunctions", "GetDefaultExpAc", ex.Message, 1, ex)
        End Try

    End Function
#End Region

#Region "Previous Instance"
    ''' <summary>
    ''' True only when more than one process with this program's name runs in the current user
    ''' session, so copies started in other sessions are ignored.
    ''' </summary>
    Public Function PrevInstance() As Boolean
        Dim PrcName As String
        Dim CurrentSessionId As String
        Dim Processes() As Process
        Dim numberOfProcessInstance As Integer = 0
        ' x records the last step reached and is passed to ErrorHandler as the error number, so a
        ' report shows where the failure happened.
        Dim x As Integer = 1
        PrevInstance = False

        Try
            PrcName = Diagnostics.Process.GetCurrentProcess.ProcessName 'Get the process name 
            x = 2
            Processes = Process.GetProcessesByName(PrcName) 'Get all process that already run with the same name 
            x = 3
            CurrentSessionId = Process.GetCurrentProcess.SessionId 'Get process Session Id of this program 
            x = 4

            ' The list always includes this process, so a length of 1 means no other copy exists
            ' anywhere.
            If Processes.Length = 1 Then Exit Function  'Only one instance of this process is run, so exit function.
            x = 5
            For Each proc As Process In Processes
                If CDbl(CurrentSessionId) = proc.SessionId Then
                    numberOfProcessInstance += 1
                End If
            Next

            x = 6
            ' The count includes this process, so any value above 1 means another copy shares the
            ' session.
            If numberOfProcessInstance > 1 Then PrevInstance = True : Exit Function
            PrevInstance = False
        Catch ex As Exception
            ErrorHandler("PublicFunctions", "PrevInstance", ex.Message, x, ex)
        End Try

    End Function

#End Region

#Region "Font Check"
    ''' <summary>
    ''' Compares exact, case-sensitive family names; on error the handler is called and the result
    ''' stays False.
    ''' </summary>
    Public Function FontExists(ByVal FontName As String) As Boolean
        On Error GoTo ErrorHandler

        Dim sFonts() As FontFamily

        Dim oInstalledFontCollection As New System.Drawing.Text.InstalledFontCollection

        ' Get an array of the system's installed fonts.

        sFonts = oInstalledFontCollection.Families


        For Each font As FontFamily In sFonts

            If font.Name = FontName Then
                Return True
            End If
        Next
        FontExists = False

        Exit Function
ErrorHandler:
        ErrorHandler("PublicFunctions", "FontExists", Err.Description, Err.Number)
    End Function

#End Region

#Region "FormatDate"
    ''' <summary>
    ''' A blank date returns an empty string. Otherwise CDate parses using the current culture and
    ''' the parameter is a .NET format string, which hides VB's Format function in this body.
    ''' </summary>
    Public Function FormatDate(ByVal Dt As String, ByVal Format As String) As String
        FormatDate = ""

        If Dt.Trim <> "" Then
            FormatDate = CDate(Dt).ToString(Format)
        End If

    End Function
#End Region

#Region "Get Computer ID"
    ''' <summary>
    ''' Uses the physical address of the first network interface that has one, as a hexadecimal
    ''' string without separators.
    ''' </summary>
    Public Function GetComputerID() As String
        GetComputerID = ""
        Dim TmrId As New Timer
        TmrId.Start()
        Dim UID As String = ""
        Dim nics() As System.Net.NetworkInformation.NetworkInterface
        nics = System.Net.NetworkInformation.NetworkInterface.GetAllNetworkInterfaces() 'get network interface
        For Each nic As System.Net.NetworkInformation.NetworkInterface In nics
            UID = nic.GetPhysicalAddress.ToString 'get mac address
            If UID <> "" Then Exit For
        Next

        ' Without any physical address, the ID falls back to GUSERID joined with the timer's text.
        If Trim(UID) = "" Then UID = GUSERID & TmrId.ToString

        GetComputerID = Trim(StripOut(UID, "."))
    End Function
    ''' <summary>
    ''' Removes every occurrence of ch from stg; StripOut("a..b", ".") returns "ab".
    ''' </summary>
    Public Function StripOut(ByVal stg As String, ByVal ch As String)
        Dim I As Integer, J

        J = 1

        Do
            I = InStr(J, stg, ch)
            If I = 0 Then
                Exit Do
            End If
            stg = Mid(stg, 1, I - 1) & Mid(stg, I + 1)
            ' The search restarts where the removed character was, because the next character has
            ' shifted into that position and may be another match.
            J = I
        Loop

        Return stg
    End Function

#End Region

#Region "Get Field"
    ''' <summary>
    ''' Returns the 1-based ColNo-th field of Strg split on SepChar, tab by default. Fields before
    ''' the last are trimmed, while the final field is returned as is. GetField("a,b,c", 2, ",")
    ''' gives "b", 3 gives "c", and 5 gives "".
    ''' </summary>
    Public Function GetField(ByVal Strg As String,
                        ByVal ColNo As Integer,
                          Optional ByVal SepChar As String = vbTab) As String '  9 = tab...

        Dim K As Integer
        Dim I As Integer
        Dim SepLen As Integer
        Dim ReturnStg As String = ""

        Try
            SepLen = Len(SepChar)
            K = 0


            Do
                I = InStr(Strg, SepChar)     '   Ascii code for tab = 9
                If I = 0 Then
                    GetField = Strg
                    ' When no separator remains, the rest is the answer only if it is the
                    ' requested field. A column past the end, or any column but 1 in a string
                    ' without separators, yields "".
                    If (K = 0 And ColNo <> 1) Or K + 1 < ColNo Then GetField = ""
                    Exit Function               '  end of string
                End If
                ReturnStg = Mid(Strg, 1, I - 1)
                K = K + 1
                ' Strg is consumed field by field, so each pass only searches the unread
                ' remainder.
                Strg = Mid(Strg, I + SepLen)
            Loop Until K >= ColNo

            GetField = Trim(ReturnStg)

        Catch ex As Exception
            ErrorHandler("PublicFunctions", "GetField", "", 1, ex)
        End Try

    End Function
#End Region

#Region "Get Field Count"
    ''' <summary>
    ''' Counts fields as the number of separators plus one, so "a,,b" gives 3 and a string without
    ''' separators gives 1.
    ''' </summary>
    Public Function GetFieldCount(ByVal Strg As String,
                         Optional ByVal SepChar As String = vbTab) _
                         As Integer
        Dim K As Integer
        Dim I As Integer
        Dim SepLen As Integer
        Dim StrgTmp As String

        ' A blank or whitespace-only string counts as no fields rather than one empty field.
        If Trim(Strg) = "" Then
            GetFieldCount = 0
            Exit Function
        End If
        SepLen = Len(SepChar)
        K = 0


        Do
            I = InStr(Strg, SepChar)
            If I <= 0 Then
                GetFieldCount = K + 1
                Exit Function
            End If
            StrgTmp = Mid(Strg, 1, I - 1)
            Strg = Mid(Strg, I + SepLen)
            K = K + 1
        Loop

    End Function
#End Region

#Region "General Presets"

#End Region

End Module
