Imports Microsoft.Win32
Imports System.Data.SqlClient
Imports Infragistics.Win.UltraWinEditors



Partial Module PublicFunctions

#Region "Functions"

    Public Function GetHFXRate(ByVal CurrCode As String, ByVal TradeDate As Date, ByVal OrderNo As String, Optional ByVal Transaction As SqlTransaction = Nothing) As Decimal
        ' Get Historical foreign exchange rates
        Const ProcName As String = "GetHFXRate"

        Dim bConnectionAlreadyOpen As Boolean

        Dim ReturnVal As Decimal
        Dim BeginOfMth As Date
        Dim sp As SqlCommand
        Dim prm As SqlParameter

        ' Remembered so the function closes only a connection it opened itself, leaving a caller's
        ' open connection and transaction untouched.
        bConnectionAlreadyOpen = (cn.State = ConnectionState.Open)

        ' If an exception occurs before the rate is read, the caller gets 1. Only a null output
        ' from the procedure yields 0.
        ReturnVal = 1

        Try

            ' The system currency never touches the database. The jump skips the open and close
            ' entirely.
            If CurrCode = SYSCURRENCY Then
                ReturnVal = 1
                GoTo ExitProcedure
            End If

            ' Use the last day of the month of the trade date
            BeginOfMth = DateSerial(Year(TradeDate), Month(TradeDate), 1)
            ' Day before the first of the following month, so any trade date maps to its month's
            ' last day, e.g. any February date gives 28 or 29 February by year.
            TradeDate = DateAdd(DateInterval.Day, -1, DateAdd("m", 1, BeginOfMth))

            ' create the command object for Direct Processing Queries
            sp = New SqlCommand
            sp.Connection = cn
            sp.CommandType = CommandType.StoredProcedure
            ' A command on a connection with a pending local transaction must carry that
            ' transaction, or SqlClient refuses to execute it.
            If Not IsNothing(Transaction) Then sp.Transaction = Transaction

            sp.CommandText = "q_GetFxRate"

            With sp.Parameters
                ' add the parameters for q_GetFxRate
                .AddWithValue("@CurrCode", CurrCode)
                .AddWithValue("@TradeDate", TradeDate)
                .AddWithValue("@OrderNo", OrderNo)
                ' Precision 18 and scale 8 allow up to 10 integer digits and 8 decimal places in
                ' the returned rate.
                prm = New SqlParameter("@ExchangeRate", SqlDbType.Decimal)
                prm.Precision = 18
                prm.Scale = 8
                prm.Direction = ParameterDirection.Output
                .Add(prm)

                ' Opened only when needed; the matching close below runs only if it was closed on
                ' entry.
                If cn.State <> ConnectionState.Open Then cn.Open()
                sp.ExecuteNonQuery()

                ' Did we get any value ??? if not then...
                If IsDBNull(prm.Value) Then
                    ' The month shown is the month-end date actually queried, not the original
                    ' trade day.
                    MsgBox("ERROR" & vbCrLf & "Foreign exchange rate for currency '" & CurrCode & "' is not available for " & Format(TradeDate, "MMM yyyy"), MsgBoxStyle.Exclamation, "Multicurrency Checking")
                    ' 0 tells the caller the rate is missing, as distinct from the default of 1.
                    ReturnVal = 0
                Else
                    ReturnVal = CnvNum(prm.Value)
                End If

            End With

            sp = Nothing

            If Not bConnectionAlreadyOpen Then cn.Close()


ExitProcedure:

        Catch ex As Exception
            If Not bConnectionAlreadyOpen Then cn.Close()
            ErrorHandler("PublicFunctions", ProcName, Err.Description, Err.Number, Nothing)
        End Try

        Return ReturnVal

    End Function

    Public Function Find_ComboField(ByVal c As tlDropDown, ByVal fc As String, ByVal fld As Integer) As Integer
        ' --
        ' ++ Find item number in tlDropDown whose field (fld) holds connonate fc value.
        ' ++ if unfound return -1
        ' --
        Dim j As Integer

        ' Both sides are trimmed and upper-cased, so the match ignores case. The first match wins,
        ' and -1 means no item matched, including an empty list.
        Find_ComboField = -1
        If c.Items.Count > 0 Then
            For j = 0 To c.Items.Count - 1
                If fc.ToString.Trim.ToUpper = GetField(c.Items(j).ToString.Trim.ToUpper, fld, vbTab) Then
                    Find_ComboField = j
                    Exit Function
                End If
            Next
        End If

    End Function
    Public Function Find_ComboField(ByVal c As ComboBox, ByVal fc As String, ByVal fld As Integer) As Integer
        ' --
        ' ++ Find item number in combo whose field (fld) holds connonate fc value.
        ' ++ if unfound return -1
        ' --
        Dim j As Integer

        Find_ComboField = -1
        If c.Items.Count > 0 Then
            For j = 0 To c.Items.Count - 1
                If fc.ToString.Trim.ToUpper = GetField(c.Items(j).ToString.Trim.ToUpper, fld, vbTab) Then
                    Find_ComboField = j
                    Exit Function
                End If
            Next
        End If

    End Function
    Public Function Find_ComboField(ByVal c As UltraComboEditor, ByVal fc As String, ByVal fld As Integer) As Integer
        ' --
        ' ++ Find item number in combo whose field (fld) holds connonate fc value.
        ' ++ if unfound return -1
        ' --
        Dim j As Integer

        Find_ComboField = -1
        If c.Items.Count > 0 Then
            For j = 0 To c.Items.Count - 1
                If fc.ToString.Trim.ToUpper = GetField(c.Items(j).ToString.Trim.ToUpper, fld, vbTab) Then
                    Find_ComboField = j
                    Exit Function
                End If
            Next
        End If

    End Function

    Public Function Find_ComboField(ByVal c As iCombo, ByVal fc As String, ByVal fld As Integer) As Integer
        ' --
        ' ++ Find item number in iCombo whose field (fld) holds connonate fc value.
        ' ++ if unfound return -1
        ' --
        Const ProcName As String = "Find_ComboField"
        Dim j As Integer

        Try
            Find_ComboField = -1
            If c.cb.Items.Count > 0 Then
                For j = 0 To c.cb.Items.Count - 1
                    If fc.ToString.Trim.ToUpper = GetField(c.cb.Items(j).ToString.Trim.ToUpper, fld, vbTab) Then
                        Find_ComboField = j
                        Exit Function
                    End If
                Next
            End If
            ' Reached only when no item matched. On an exception the error is reported and the -1
            ' set above is returned.
            Find_ComboField = -1
        Catch ex As Exception
            ErrorHandler("PublicFunctions", ProcName, "", 1, ex)
        End Try


    End Function

    Public Function Find_ComboItem(ByVal c As UltraComboEditor, ByVal stg As String) As Long
        ' --
        ' ++ Return the listing for entry given as parameter 'stg'
        ' --
        Dim j As Integer
        ' Exact match after trim and case folding; first match wins, -1 when absent.
        Find_ComboItem = -1
        If c.Items.Count > 0 Then
            For j = 0 To c.Items.Count - 1
                If stg.Trim.ToUpper = c.Items(j).ToString.Trim.ToUpper Then
                    Find_ComboItem = j
                    Exit Function
                End If
            Next
        End If

    End Function


    Public Function Find_ComboItem(ByVal c As tlDropDown, ByVal stg As String) As Long
        ' --
        ' ++ Return the listing for entry given as parameter 'stg'
        ' --
        Dim j As Integer
        Find_ComboItem = -1
        If c.Items.Count > 0 Then
            For j = 0 To c.Items.Count - 1
                If stg.Trim.ToUpper = c.Items(j).ToString.Trim.ToUpper Then
                    Find_ComboItem = j
                    Exit Function
                End If
            Next
        End If

    End Function
    Public Function Find_ComboItem(ByVal c As tlComboBox, ByVal stg As String) As Long
        ' --
        ' ++ Return the listing for entry given as parameter 'stg'
        ' --
        Dim j As Integer
        Find_ComboItem = -1
        If c.Items.Count > 0 Then
            For j = 0 To c.Items.Count - 1
                If stg.Trim.ToUpper = c.Items(j).ToString.Trim.ToUpper Then
                    Find_ComboItem = j
                    Exit Function
                End If
            Next
        End If

    End Function

    Public Function Find_ComboItem(ByVal c As iCombo, ByVal stg As String) As Long
        ' --
        ' ++ Return the listing for entry given as parameter 'stg'
        ' --
        Dim j As Integer
        Find_ComboItem = -1
        If c.cb.Items.Count > 0 Then
            For j = 0 To c.cb.Items.Count - 1
                If stg.Trim.ToUpper = c.cb.Items(j).ToString.Trim.ToUpper Then
                    Find_ComboItem = j
                    Exit Function
                End If
            Next
        End If

    End Function

    ''' <summary>
    ''' ColNo is 1-based. For "A&lt;tab&gt;B&lt;tab&gt;C" with ColNo 2 and NewText "X", FirstPart is
    ''' "A&lt;tab&gt;", LastPart is "&lt;tab&gt;C" and the result is "A&lt;tab&gt;X&lt;tab&gt;C".
    ''' </summary>
    Public Function ReplaceField(ByVal Strg As String, ByVal ColNo As Integer, ByVal NewText As String, Optional ByVal SepChar As Object = vbTab) As Object
        ' --
        ' ++ Given a string, this function replaces the contents of a given column with new text
        ' --
        Dim ThisColNo As Integer
        Dim StartPos As Integer
        Dim EndPos As Integer
        Dim TempStr As String = ""
        Dim FirstPart As String = ""
        Dim LastPart As String = ""

        Try
            ThisColNo = 0
            TempStr = Strg

            StartPos = 1
            Do
                StartPos = InStr(StartPos, Strg, SepChar)
                ThisColNo = ThisColNo + 1
                If ThisColNo = ColNo - 1 Or ColNo = 1 Then
                    If ColNo <> 1 Then
                        FirstPart = Mid(Strg, 1, StartPos)
                    Else
                        ' Column 1 has no leading part, so the search for its closing separator
                        ' starts at position 1.
                        StartPos = 0
                    End If
                    EndPos = InStr(StartPos + 1, Strg, SepChar)
                    ' No separator after the column means it is the last one, so nothing follows
                    ' the new text.
                    If EndPos <> 0 Then
                        LastPart = Mid(Strg, EndPos)
                    Else
                        LastPart = ""
                    End If
                    ReplaceField = FirstPart & NewText & LastPart
                    Exit Function
                End If
                StartPos = StartPos + 1
                If ThisColNo > ColNo Then
                    Exit Do
                End If
            Loop

            If Err.Number <> 0 Then MsgBox("An error occurred in the ReplaceField function. Notify Fabrikam Helpdesk immediately.", MsgBoxStyle.Information)
            ' Returned unchanged when the column was not replaced.
            ReplaceField = Strg
        Catch ex As Exception
            If Err.Number <> 0 Then MsgBox("An error occurred in the ReplaceField function. Notify Fabrikam Helpdesk immediately.", MsgBoxStyle.Information)
            ReplaceField = Strg
        End Try
    End Function

    Public Function RegValue(ByVal RegistryHive As String, ByVal Key As String, ByVal ValueName As String, Optional ByRef ErrInfo As String = "") As String
        ' --
        ' Returns the contents of the requested item in the specified user's registry
        ' --
        Dim RegKey As RegistryKey
        Dim Value As String

        Select Case RegistryHive
            Case "HKEY_CURRENT_USER"
                RegKey = Registry.CurrentUser.OpenSubKey(Key, True)
            Case "HKEY_CLASSES_ROOT"
                RegKey = Registry.ClassesRoot.OpenSubKey(Key, True)
            Case "HKEY_LOCAL_MACHINE"
                RegKey = Registry.LocalMachine.OpenSubKey(Key, True)
            Case "HKEY_USERS"
                RegKey = Registry.Users.OpenSubKey(Key, True)
            Case "HKEY_CURRENT_CONFIG"
                RegKey = Registry.CurrentConfig.OpenSubKey(Key, True)
            Case Else
                RegKey = Registry.CurrentUser.OpenSubKey(Key, True)
        End Select

        If RegKey Is Nothing Then Return ""

        ' A missing value name yields "" rather than Nothing.
        Value = RegKey.GetValue(ValueName, "")
        RegKey.Close()

        Return Value

    End Function

    ''' <summary>
    ''' Forms are late bound. Reading ID on a form lacking that member raises an error, which ends
    ''' the search with Nothing.
    ''' </summary>
    Public Function Find_Window(ByVal Cap As String, Optional ByVal ID As String = "") As Object
        ' --
        ' ++ Check if a particular form is already loaded. If yes we do not load it again. Instrad the instance fo the form is returned.
        ' ++ Check if form is loaded using the form ID as key. If ID is missing this function returns the first form whose caption is 'Cap'.
        ' ++ Meant to be used for forms that do not tag, so the defaut .text is uded to identify the form.
        ' --
        Dim f As Object

        Find_Window = Nothing
        Try
            ' **********************************************************************************************
            ' Look through the open forms
            For Each f In Application.OpenForms
                ' Ensure the form has a TAG property
                If Not f.tag = Nothing Then
                    ' Tag is compared first; the caption check below is the fallback for forms
                    ' without a tag.
                    If f.Tag.ToString = Cap Then
                        ' Only check ID if there is one
                        If Trim(ID) <> "" Then
                            ' Compare FORM ID against supplied value
                            If Trim(ID) = Trim(f.ID) Then
                                Find_Window = f
                                Exit Function
                            End If
                        Else
                            ' No ID, so modules match
                            Find_Window = f
                            Exit Function
                        End If
                    End If
                End If
                ' ****************************************************************************************
                ' Finally, in case the form has no TAG use the text property to identify it.
                If Not f.text = Nothing Then
                    ' A caption prefixed with "New " also matches, so a form still showing its
                    ' new-record caption is found.
                    If f.Text = Cap Or f.Text = "New " & Cap Then
                        ' Only check ID if there is one
                        If Trim(ID) <> "" Then
                            ' Compare FORM ID against supplied value
                            If Trim(ID) = Trim(f.ID) Then
                                Find_Window = f
                                Exit Function
                            End If
                        Else
                            ' No ID, so modules match
                            Find_Window = f
                            Exit Function
                        End If
                    End If
                End If
                ' ***************************************************************************
            Next f
        Catch
        End Try

    End Function

    Public Function CnvToLbs(ByVal Wt As Double, ByVal WtUOM As String) As Double
        ' --
        ' ++ Convert Weight to LBS
        ' --
        CnvToLbs = Wt
        Select Case WtUOM
            ' 1 short ton is 2000 lbs, 1 kg is 2.2046 lbs, 1 metric ton is 2204.6 lbs and 1 long
            ' ton is 2240 lbs. An unlisted unit returns Wt unchanged, e.g. 3 MT gives 6613.8 lbs.
            Case "ST", "TON", "TONS", "TON", "T", "S"
                CnvToLbs = Wt * 2000

            Case "KILO", "K", "KILOS", "KG"
                CnvToLbs = Wt * 2.2046

            Case "MT", "M", "MTS", "ADMT", "A"
                CnvToLbs = Wt * 2204.6

            Case "LT", "G"
                CnvToLbs = Wt * 2240.0#
        End Select
    End Function

    Public Function CnvToTons(ByVal Wt As Double, ByVal WtUOM As String) As Double
        ' --
        ' ++ Convert Weight to TONS
        ' --
        CnvToTons = Wt
        Select Case WtUOM
            Case "LBS", "L"
                ' The result is in short tons of 2000 lbs, e.g. 1 MT gives 2204.6 / 2000 = 1.1023.
                CnvToTons = Wt / 2000

            Case "KILO", "K", "KILOS", "KG"
                CnvToTons = Wt * 2.2046 / 2000

            Case "MT", "M", "MTS", "ADMT", "A"
                CnvToTons = Wt * 2204.6 / 2000

            Case "LT", "G"
                CnvToTons = Wt * 2240.0 / 2000

            ' Count units carry no weight, so they contribute 0 tons.
            Case "EA", "E"
                CnvToTons = 0

        End Select

    End Function

    Public Function CnvFromLbs(ByVal Wt As Double, ByVal ToUom As String) As Object
        ' --
        ' ++ Convert Weight from base (LBS) to specfied UOM
        ' --
        CnvFromLbs = Wt
        ' Inverse of CnvToLbs with the same factors, e.g. 4409.2 lbs to MT gives 2. An unlisted
        ' unit returns Wt unchanged.
        Select Case ToUom
            Case "TON", "T", "TONS", "ST", "S"
                CnvFromLbs = Wt / 2000

            Case "KILO", "K", "KILOS", "KG"
                CnvFromLbs = Wt / 2.2046

            Case "MT", "M", "MTS", "ADMT", "A"
                CnvFromLbs = Wt / 2204.6

            Case "LT", "G"
                CnvFromLbs = Wt / 2240.0#

            ' MEA divides by 1000 with no matching entry in CnvToLbs, so this conversion does not
            ' round-trip.
            Case "MEA"
                CnvFromLbs = Wt / 1000

        End Select

    End Function

    ''' <summary>
    ''' Example: it's becomes it''s.
    ''' </summary>
    Public Function Fix_Quote(ByVal stg As String) As String
        ' --
        ' ++ Replace every occurance of a single quote in 'stg' with two single quotes.
        ' ++ This is to avoid syntax errors in SQL statements built with single quotes.
        ' --
        Dim i As Integer
        Dim k As Integer
        i = 0
        Do
            k = stg.IndexOf("'", i)
            If k = -1 Then Exit Do
            ' The extra quote goes in front of the one found, so the found quote moves to k + 1.
            stg = stg.Substring(0, k) & "'" & stg.Substring(k)
            ' Skips past both quotes so the inserted one is not found again; without this the loop
            ' never ends.
            i = k + 2
        Loop
        Return stg
    End Function

    ''' <summary>
    ''' ObjectID is used as a topic id, so it must be an id mapped inside the help file.
    ''' </summary>
    Public Sub valneFenHelp(ByRef f As Form, ByRef ObjectID As String)
        '--
        ' ** I  ** This function displays a chm help file for the specified name .
        '
        ' ** IO ** "f" is a windows form
        ' ** IO ** "ObjectID" is of type string. It contains this environment's
        '           object identity
        '-------------------------------------------------------------------------------
        Help.ShowHelp(f, "HTML Help.chm", HelpNavigator.TopicId, ObjectID)

    End Sub

    Public Function CnvStgNum(ByVal t As String) As Double

        ' -- Replaces "#" in a string with "" and converts a string to 'double' for computation
        ' **  I  ** string "t" contains what could be the text of a numeric string

        Dim i As Integer
        Dim ch As String
        Dim DecimalPlaceSeen As Boolean

        ' Markers and thousands separators are removed first, so they never reach the character
        ' scan below. For example, with "," as the separator and "." as the decimal sign,
        ' "#1,234.50" gives 1234.5.
        t = t.Replace("#", "")
        t = t.Trim
        t = StripOut(t, GTHOUSANDSEP)
        i = t.Length
        DecimalPlaceSeen = False
        ' Scanning from the end means removing a character does not shift the positions still to
        ' be examined.
        For j As Integer = i - 1 To 0 Step -1
            ch = t.Substring(j, 1)

            If Not IsNumeric(ch) And (ch <> "-") And (ch <> GDECIMALFORMAT) Then
                If DecimalPlaceSeen = False Or ch = "-" Then
                    t = t.Substring(0, j) & t.Substring(j + 1)
                Else
                    t = t.Substring(0, j) & "." & t.Substring(j + 1)
                End If
                DecimalPlaceSeen = False
            End If
        Next
        t = Replace(t, GDECIMALFORMAT, ".")

        ' Val always reads "." as the decimal point whatever the culture, and it stops at the
        ' first character it cannot parse.
        Return Val(t)
    End Function

#End Region

End Module
