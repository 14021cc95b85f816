' Part of the SQL Server stand-in (see Server.vb): rewrites the T-SQL forms eDock sends into
' MariaDB's dialect. MariaDB runs with sql_mode=MSSQL and lower_case_table_names=1, so [brackets],
' names in any case and INSERT without INTO already work there.
' Procedure parameters in the schema are named p_<T-SQL name> (p_UserID for @UserID), so they
' never shadow a column; a call by name matches either spelling, case-insensitively.
Imports System.Globalization
Imports System.Text.RegularExpressions

Module Tsql
    Private Const Ci As RegexOptions = RegexOptions.IgnoreCase
    Private Const Lit = "N?'(?:[^']|'')*'"
    Private Const UsDate = "(\d{1,2})/(\d{1,2})/(\d{4})(?:\s+(\d{1,2}):(\d{2})(?::(\d{2}))?(?:\.\d+)?\s*([AP]M)?)?"
    Private ReadOnly Keywords As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase) From {
        "SELECT", "INSERT", "UPDATE", "DELETE", "SET", "WITH", "CALL", "BEGIN", "COMMIT", "ROLLBACK", "CREATE",
        "DROP", "ALTER", "TRUNCATE", "SHOW", "USE", "DECLARE", "IF", "REPLACE", "START", "DO", "VALUES", "EXPLAIN",
        "DESCRIBE", "GRANT", "REVOKE", "RENAME", "LOCK", "UNLOCK", "ANALYZE", "OPTIMIZE", "FLUSH", "KILL", "SAVEPOINT", "RELEASE"}

    ' `EXEC p a, b` or a bare `p a, b` becomes CALL p(a, b, NULL...) with all the procedure's
    ' arguments (those not given are NULL); any other text gets the dialect rewrites.
    Function Translate(sql As String, procParams As Func(Of String, List(Of String()))) As String
        Dim m = Regex.Match(sql, "^\s*(EXEC(?:UTE)?\s+)?([\w\.\[\]]+)(.*)$", RegexOptions.Singleline Or Ci)
        If m.Success AndAlso (m.Groups(1).Success OrElse Not Keywords.Contains(m.Groups(2).Value)) Then
            Dim name = ProcName(m.Groups(2).Value)
            Dim decl = procParams(name) ' Nothing if there is no such procedure: MariaDB then says so
            Dim args = SplitArgs(Rewrite(m.Groups(3).Value))
            While decl IsNot Nothing AndAlso args.Count < decl.Count
                args.Add("NULL")
            End While
            Return "CALL " & name & "(" & String.Join(", ", args) & ")"
        End If
        Return Rewrite(sql)
    End Function

    Function Rewrite(s As String) As String
        s = Regex.Replace(s, "\s*\bWITH\s*\(\s*(NOLOCK|ROWLOCK|UPDLOCK|HOLDLOCK|READPAST)(\s*,\s*\w+)*\s*\)", "", Ci)
        s = Regex.Replace(s, "\bISNULL\s*\(", "IFNULL(", Ci)
        s = Regex.Replace(s, "(\[dbo\]|\bdbo)\.", "", Ci)
        s = Regex.Replace(s, "(?<![\w@\[`'])Condition\b(?![\]`'])", "[Condition]", Ci) ' reserved in MariaDB only
        s = Regex.Replace(s, "\bsys\.databases\b", "(SELECT SCHEMA_NAME AS name FROM information_schema.SCHEMATA) AS sys_databases", Ci)
        Dim top = Regex.Match(s, "\bSELECT\s+(DISTINCT\s+)?TOP\s*(?:\(\s*(\d+)\s*\)|(\d+))", Ci)
        If top.Success Then
            s = s.Substring(0, top.Index) & "SELECT " & top.Groups(1).Value & s.Substring(top.Index + top.Length).TrimEnd(" "c, ";"c, ChrW(13), ChrW(10), ChrW(9)) &
                " LIMIT " & top.Groups(2).Value & top.Groups(3).Value
        End If
        s = Regex.Replace(s, "(?<![\w@'])(" & Lit & "|@\w+)(\s*\+\s*(" & Lit & "|@\w+))+", AddressOf Concat)
        Return Regex.Replace(s, "'" & UsDate & "'", Function(d) "'" & Iso(d) & "'")
    End Function

    ' 'a' + @x + 'b' -> CONCAT('a', @x, 'b') (only chains holding a string literal).
    Private Function Concat(m As Match) As String
        If Not m.Value.Contains("'") Then Return m.Value
        Return "CONCAT(" & String.Join(", ", Regex.Matches(m.Value, Lit & "|@\w+").Cast(Of Match).Select(Function(x) x.Value)) & ")"
    End Function

    ' Month-first US date and time (12/15/2024 3:04:05 PM) -> 2024-12-15 15:04:05.
    Private Function Iso(m As Match) As String
        Dim h = If(m.Groups(4).Success, CInt(m.Groups(4).Value), 0)
        If m.Groups(7).Value.ToUpper() = "PM" AndAlso h < 12 Then h += 12
        If m.Groups(7).Value.ToUpper() = "AM" AndAlso h = 12 Then h = 0
        Return String.Format("{0}-{1:00}-{2:00} {3:00}:{4}:{5}", m.Groups(3).Value, CInt(m.Groups(1).Value), CInt(m.Groups(2).Value), h,
                             If(m.Groups(5).Success, m.Groups(5).Value, "00"), If(m.Groups(6).Success, m.Groups(6).Value, "00"))
    End Function

    ' Parameter value for MariaDB: text holding a US date becomes ISO, as SQL Server would read it.
    Function Value(v As Object) As Object
        If TypeOf v Is String Then
            Dim m = Regex.Match(CStr(v), "^\s*" & UsDate & "\s*$", Ci)
            If m.Success Then Return Iso(m)
        End If
        Return v
    End Function

    Function ProcName(s As String) As String
        Return s.Trim().Split("."c).Last().Trim("["c, "]"c)
    End Function

    Function SameName(sent As String, declared As String) As Boolean
        Dim a = sent.Trim().TrimStart("@"c)
        Return a.Equals(declared, StringComparison.OrdinalIgnoreCase) OrElse ("p_" & a).Equals(declared, StringComparison.OrdinalIgnoreCase)
    End Function

    Function Str(v As Object) As String
        If TypeOf v Is Date Then Return CDate(v).ToString("yyyy-MM-dd HH:mm:ss", CultureInfo.InvariantCulture)
        Return Convert.ToString(v, CultureInfo.InvariantCulture)
    End Function

    ' Procedure arguments split at top-level commas; a trailing OUTPUT is dropped.
    Private Function SplitArgs(s As String) As List(Of String)
        Dim l As New List(Of String), depth = 0, quoted = False, start = 0
        For i = 0 To s.Length - 1
            If s(i) = "'"c Then quoted = Not quoted
            If quoted Then Continue For
            If s(i) = "("c Then depth += 1
            If s(i) = ")"c Then depth -= 1
            If s(i) = ","c AndAlso depth = 0 Then l.Add(s.Substring(start, i - start)) : start = i + 1
        Next
        l.Add(s.Substring(start))
        l = l.Select(Function(a) Regex.Replace(a.Trim().TrimEnd(";"c).Trim(), "\s+OUT(PUT)?$", "", Ci)).ToList()
        If l.Count = 1 AndAlso l(0) = "" Then l.Clear()
        Return l
    End Function
End Module
