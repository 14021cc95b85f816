' Stand-in for Microsoft SQL Server, which can't be had here. A plain replacement written from
' eDock's calls: it listens on 127.0.0.1, speaks TDS 7.4 to System.Data.SqlClient (login, SQL
' batches, RPC, transactions, attention) and runs each statement on MariaDB through MySqlConnector,
' after rewriting the T-SQL forms eDock sends (see Tsql.vb).
' Usage: mono SqlServer.exe [port] [MariaDB connection string]
'        (the connection may also come from the environment variable SQLSERVER_MARIADB)
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Numerics
Imports System.Text
Imports System.Threading
Imports MySqlConnector

Module Program
    Public MariaDb As String

    Sub Main(args As String())
        Dim port = If(args.Length > 0, CInt(args(0)), 1433)
        MariaDb = If(args.Length > 1, String.Join(";", args.Skip(1)),
                     If(Environment.GetEnvironmentVariable("SQLSERVER_MARIADB"), "Server=/run/mysqld/mysqld.sock;Protocol=Unix;User ID=root"))
        Dim listener As New TcpListener(IPAddress.Loopback, port)
        listener.Start()
        Console.WriteLine("SQL Server stand-in listening on 127.0.0.1:" & port)
        Do
            Dim s As New Session(listener.AcceptTcpClient())
            Dim t As New Thread(AddressOf s.Run) With {.IsBackground = True}
            t.Start()
        Loop
    End Sub
End Module

' A column, parameter or return value: TDS type byte, max length, precision, scale and value.
Public Class TdsType
    Public Name As String
    Public T As Byte
    Public Len As Integer
    Public Prec As Byte
    Public Scale As Byte
    Public Output As Boolean
    Public Value As Object
End Class

' One client connection: reads TDS messages and answers them.
Public Class Session
    Private Shared ReadOnly Collation As Byte() = {&H9, &H4, &HD0, &H0, &H34} ' SQL_Latin1_General_CP1_CI_AS
    Private ReadOnly Client As TcpClient
    Private ReadOnly Net As NetworkStream
    Private W As BinaryWriter
    Private Db As MySqlConnection
    Private PacketSize As Integer = 4096
    Private TranId As Long
    Private NextTran As Long

    Public Sub New(c As TcpClient)
        Client = c
        Net = c.GetStream()
    End Sub

    Public Sub Run()
        Try
            Do
                Dim typ As Byte
                Dim d = ReadMessage(typ)
                If d Is Nothing Then Exit Do
                W = New BinaryWriter(New MemoryStream())
                ' A request outside the open transaction means the client dropped it (e.g. the pooled
                ' connection was closed): roll it back. Mono's client sets the reset bit on every request.
                If TranId <> 0 AndAlso (typ = 1 OrElse typ = 3 OrElse typ = &HE) AndAlso Descriptor(d) <> TranId Then Run1("ROLLBACK") : TranId = 0
                Select Case typ
                    Case &H12 : PreLogin()
                    Case &H10 : If Not Login(d) Then Send() : Exit Do
                    Case &H1 : Batch(d)
                    Case &H3 : Rpc(d)
                    Case &HE : Tran(d)
                    ' An attention is only acknowledged with a DONE carrying the attention bit.
                    ' Nothing is cancelled, because each request has already run to its end before
                    ' the next message is read. SQL Server instead stops the batch that is
                    ' running.
                    Case &H6 : Done(&HFD, &H20, 0, 0)
                End Select
                Send()
            Loop
        Catch ex As Exception
            Console.WriteLine("Session ended: " & ex.Message)
        Finally
            If Db IsNot Nothing Then Db.Dispose()
            Client.Close()
        End Try
    End Sub

#Region "Packets"
    Private Function ReadMessage(ByRef typ As Byte) As Byte()
        Dim ms As New MemoryStream, h(7) As Byte
        Do
            If Not ReadFull(h) Then Return Nothing
            typ = h(0)
            Dim b((CInt(h(2)) << 8 Or h(3)) - 9) As Byte
            If Not ReadFull(b) Then Return Nothing
            ms.Write(b, 0, b.Length)
        Loop Until (h(1) And 1) = 1
        Return ms.ToArray()
    End Function

    Private Function ReadFull(b As Byte()) As Boolean
        Dim pos = 0
        While pos < b.Length
            Dim n = Net.Read(b, pos, b.Length - pos)
            If n <= 0 Then Return False
            pos += n
        End While
        Return True
    End Function

    ' Sends what was written to W as one message (type 4, tabular result), split at the packet size.
    Private Sub Send()
        Dim data = CType(W.BaseStream, MemoryStream).ToArray()
        Dim pos = 0, id = 1
        Do
            Dim n = Math.Min(PacketSize - 8, data.Length - pos)
            Dim last = pos + n >= data.Length
            Net.Write(New Byte() {4, CByte(If(last, 1, 0)), CByte((n + 8) >> 8), CByte((n + 8) And 255), 0, 0, CByte(id And 255), 0}, 0, 8)
            Net.Write(data, pos, n)
            pos += n : id += 1
        Loop Until pos >= data.Length
    End Sub
#End Region

#Region "Requests"
    Private Sub PreLogin()
        ' VERSION 12.0.2000, ENCRYPTION = NOT_SUP, MARS off.
        W.Write(New Byte() {0, 0, 16, 0, 6, 1, 0, 22, 0, 1, 4, 0, 23, 0, 1, &HFF,
                            12, 0, 7, &HD0, 0, 0, 2, 0})
    End Sub

    Private Function Login(d As Byte()) As Boolean
        Dim size = BitConverter.ToInt32(d, 8)
        Dim dbName = Encoding.Unicode.GetString(d, BitConverter.ToUInt16(d, 68), 2 * BitConverter.ToUInt16(d, 70))
        Dim cs As New MySqlConnectionStringBuilder(MariaDb) With {.AllowUserVariables = True, .ConvertZeroDateTime = True, .DefaultCommandTimeout = 0}
        If dbName <> "" Then cs.Database = dbName
        Try
            Db = New MySqlConnection(cs.ConnectionString)
            Db.Open()
            Run1("SET SESSION wait_timeout = 31536000") ' eDock may stay idle for hours
        Catch ex As MySqlException
            ErrorToken(4060, 14, "Cannot open database """ & dbName & """ requested by the login. The login failed. " & ex.Message)
            Done(&HFD, 2, 0, 0)
            Return False
        End Try
        ' When the login names no database, the client is told "master", while the MariaDB
        ' connection keeps whatever database its connection string gives.
        If dbName = "" Then dbName = "master"
        EnvChange(1, BVar(dbName), BVar("master"))
        EnvChange(7, New Byte() {5}.Concat(Collation).ToArray(), {0})
        Dim ack As New MemoryStream
        ack.Write(New Byte() {1, &H74, 0, 0, 4}, 0, 5)
        Dim pn = BVar("Microsoft SQL Server")
        ack.Write(pn, 0, pn.Length)
        ack.Write(New Byte() {12, 0, 7, &HD0}, 0, 4)
        Token(&HAD, ack.ToArray())
        Dim old = PacketSize
        If size >= 512 AndAlso size <= 32767 Then PacketSize = size
        EnvChange(4, BVar(PacketSize.ToString()), BVar(old.ToString()))
        Done(&HFD, 0, 0, 0)
        Return True
    End Function

    Private Sub Batch(d As Byte())
        Dim r = Body(d)
        Dim sql = Encoding.Unicode.GetString(r.ReadBytes(CInt(r.BaseStream.Length - r.BaseStream.Position)))
        Dim n As Long = -1
        If Exec(Tsql.Translate(sql, AddressOf ProcParams), New List(Of MySqlParameter), False, n) Then
            Done(&HFD, If(n >= 0, &H10, 0), &HC5, Math.Max(n, 0))
        Else
            Done(&HFD, 2, 0, 0)
        End If
    End Sub

    Private Sub Rpc(d As Byte())
        Dim r = Body(d)
        Dim nl = r.ReadUInt16(), name As String = "", procId = 0
        If nl = &HFFFF Then procId = r.ReadUInt16() Else name = Encoding.Unicode.GetString(r.ReadBytes(2 * nl))
        r.ReadUInt16()
        Dim ps As New List(Of TdsType)
        While r.BaseStream.Position < r.BaseStream.Length
            Dim b = r.ReadByte()
            If b = &H80 OrElse b = &HFF Then Exit While ' a second RPC in the batch is not used
            Dim t As New TdsType With {.Name = Encoding.Unicode.GetString(r.ReadBytes(2 * b)).Trim()}
            t.Output = (r.ReadByte() And 1) <> 0
            ReadTypeInfo(r, t)
            t.Value = ReadValue(r, t)
            ps.Add(t)
        End While
        Dim ok As Boolean, n As Long = -1
        Dim outs As New List(Of TdsType), vars As New List(Of String)
        ' Only procedure ID 10 (sp_executesql) is handled by ID. SQL Server also runs its other
        ' special procedures by ID, such as sp_prepare and sp_execute, but here those go to the
        ' name lookup with an empty name.
        If procId = 10 Then ' sp_executesql @stmt, @params, values...
            Dim pars = ps.Skip(2).Select(Function(p) New MySqlParameter("@" & p.Name.TrimStart("@"c), Tsql.Value(p.Value))).ToList()
            ok = Exec(Tsql.Translate(CStr(ps(0).Value), AddressOf ProcParams), pars, True, n)
        Else
            name = Tsql.ProcName(name)
            Dim decl = ProcParams(name)
            If decl Is Nothing Then
                ErrorToken(2812, 16, "Could not find stored procedure '" & name & "'.")
            Else
                ' Arguments in the procedure's order, matched by name; OUTPUT ones go through user variables.
                Dim args As New List(Of String), pars As New List(Of MySqlParameter), sets As New List(Of String)
                For i = 0 To decl.Count - 1
                    Dim pn = decl(i)(0)
                    Dim p = ps.FirstOrDefault(Function(x) Tsql.SameName(x.Name, pn))
                    If p IsNot Nothing Then pars.Add(New MySqlParameter("@__p" & i, Tsql.Value(p.Value)))
                    If decl(i)(1) <> "IN" OrElse (p IsNot Nothing AndAlso p.Output) Then
                        args.Add("@__o" & i)
                        sets.Add("SET @__o" & i & " = " & If(p Is Nothing, "NULL", "@__p" & i) & ";")
                        If p IsNot Nothing AndAlso p.Output Then outs.Add(p) : vars.Add("@__o" & i)
                    Else
                        args.Add(If(p Is Nothing, "NULL", "@__p" & i))
                    End If
                Next
                ok = Exec(String.Join(" ", sets) & " CALL " & name & "(" & String.Join(", ", args) & ")", pars, True, n)
                If ok AndAlso outs.Count > 0 Then
                    Using cmd As New MySqlCommand("SELECT " & String.Join(", ", vars), Db), rd = cmd.ExecuteReader()
                        rd.Read()
                        For i = 0 To outs.Count - 1
                            outs(i).Value = rd.GetValue(i)
                        Next
                    End Using
                End If
            End If
        End If
        If ok Then
            ' The return status is always 0, unlike SQL Server, which sends the value the
            ' procedure returns.
            W.Write(CByte(&H79)) : W.Write(0) ' RETURNSTATUS 0
            For Each p In outs
                W.Write(CByte(&HAC)) : W.Write(CUShort(ps.IndexOf(p))) : W.Write(BVar(p.Name))
                W.Write(CByte(1)) : W.Write(0) : W.Write(CUShort(1))
                ' An OUTPUT parameter whose type WriteTypeInfo does not write, such as a GUID or
                ' money value, is sent back as nvarchar(max). SQL Server keeps the declared type.
                If Not WriteTypeInfo(p) Then p.T = &HE7 : p.Len = &HFFFF : WriteTypeInfo(p)
                WriteValue(p, p.Value)
            Next
            Done(&HFE, If(n >= 0, &H10, 0), &HE0, Math.Max(n, 0))
        Else
            Done(&HFE, 2, &HE0, 0)
        End If
    End Sub

    ' Transaction manager request: begin (5), commit (7), rollback (8).
    Private Sub Tran(d As Byte())
        Dim r = Body(d)
        Dim req = r.ReadUInt16()
        Dim desc = Function(id As Long) New Byte() {8}.Concat(BitConverter.GetBytes(id)).ToArray()
        If req = 5 Then
            Dim iso = r.ReadByte()
            If iso >= 1 AndAlso iso <= 4 Then Run1("SET TRANSACTION ISOLATION LEVEL " & {"READ UNCOMMITTED", "READ COMMITTED", "REPEATABLE READ", "SERIALIZABLE"}(iso - 1))
            Run1("START TRANSACTION")
            NextTran += 1 : TranId = NextTran
            EnvChange(8, desc(TranId), {0})
        ElseIf req = 7 OrElse req = 8 Then
            Run1(If(req = 7, "COMMIT", "ROLLBACK"))
            EnvChange(If(req = 7, 9, 10), {0}, desc(TranId))
            TranId = 0
        End If
        Done(&HFD, 0, 0, 0)
    End Sub
#End Region

#Region "MariaDB"
    Private Sub Run1(sql As String)
        Using cmd As New MySqlCommand(sql, Db)
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    ' Parameter (name, mode) list of a procedure in the session's database, or Nothing if none.
    Private Function ProcParams(name As String) As List(Of String())
        Using cmd As New MySqlCommand("SELECT p.PARAMETER_NAME, p.PARAMETER_MODE FROM information_schema.ROUTINES r " &
                "LEFT JOIN information_schema.PARAMETERS p ON p.SPECIFIC_SCHEMA = r.ROUTINE_SCHEMA AND p.SPECIFIC_NAME = r.ROUTINE_NAME " &
                "WHERE r.ROUTINE_SCHEMA = DATABASE() AND r.ROUTINE_TYPE = 'PROCEDURE' AND r.ROUTINE_NAME = @n ORDER BY p.ORDINAL_POSITION", Db)
            cmd.Parameters.AddWithValue("@n", name)
            Using rd = cmd.ExecuteReader()
                Dim l As List(Of String()) = Nothing
                While rd.Read()
                    If l Is Nothing Then l = New List(Of String())
                    If Not rd.IsDBNull(0) Then l.Add({rd.GetString(0), rd.GetString(1)})
                End While
                Return l
            End Using
        End Using
    End Function

    ' Runs the statement(s), writing each result set; False after an error (sent as an ERROR token).
    Private Function Exec(sql As String, pars As List(Of MySqlParameter), inProc As Boolean, ByRef affected As Long) As Boolean
        Try
            Using cmd As New MySqlCommand(sql, Db)
                cmd.Parameters.AddRange(pars.ToArray())
                Using rd = cmd.ExecuteReader()
                    Do
                        If rd.FieldCount > 0 Then WriteResult(rd, inProc)
                    Loop While rd.NextResult()
                    affected = rd.RecordsAffected
                End Using
            End Using
            Return True
        Catch ex As Exception
            Dim my = TryCast(ex, MySqlException)
            ' Errors carry MariaDB's error number, or 50000 when there is none, and always class
            ' 16. SQL Server sends its own error numbers, each with its own severity.
            ErrorToken(If(my Is Nothing OrElse my.Number = 0, 50000, my.Number), 16, ex.Message)
            Return False
        End Try
    End Function

    Private Sub WriteResult(rd As MySqlDataReader, inProc As Boolean)
        Dim rows As New List(Of Object())
        While rd.Read()
            Dim a(rd.FieldCount - 1) As Object
            rd.GetValues(a)
            rows.Add(a)
        End While
        Dim schema = rd.GetColumnSchema()
        Dim cols As New List(Of TdsType)
        For i = 0 To rd.FieldCount - 1
            Dim c As New TdsType With {.Name = rd.GetName(i)}, k = i
            Dim ft = rd.GetFieldType(i)
            ' Integers all become INTN (a byte as a 2-byte int), floats an 8-byte FLTN, and dates
            ' an 8-byte DATETIMEN. All other non-decimal columns become nvarchar or varbinary. SQL
            ' Server sends each column's own type, such as tinyint, real, date or datetime2.
            Select Case Type.GetTypeCode(ft)
                Case TypeCode.Boolean : c.T = &H68 : c.Len = 1
                Case TypeCode.SByte, TypeCode.Byte, TypeCode.Int16 : c.T = &H26 : c.Len = 2
                Case TypeCode.UInt16, TypeCode.Int32 : c.T = &H26 : c.Len = 4
                Case TypeCode.UInt32, TypeCode.Int64, TypeCode.UInt64 : c.T = &H26 : c.Len = 8
                Case TypeCode.Single, TypeCode.Double : c.T = &H6D : c.Len = 8
                Case TypeCode.DateTime : c.T = &H6F : c.Len = 8
                Case TypeCode.Decimal
                    c.T = &H6A : c.Len = 17
                    c.Prec = CByte(Math.Max(1, Math.Min(38, If(schema(i).NumericPrecision, 38))))
                    c.Scale = CByte(Math.Min(c.Prec, If(schema(i).NumericScale, 0)))
                Case Else
                    Dim bin = ft Is GetType(Byte())
                    c.T = CByte(If(bin, &HA5, &HE7))
                    Dim longest = rows.Select(Function(a) If(TypeOf a(k) Is DBNull, 0, If(bin, CType(a(k), Byte()).Length, 2 * Tsql.Str(a(k)).Length))).DefaultIfEmpty(0).Max()
                    Dim declared = If(schema(i).ColumnSize, 0) * If(bin, 1, 2)
                    c.Len = If(declared > 8000 OrElse longest > 8000, &HFFFF, Math.Max(2, Math.Max(declared, longest)))
            End Select
            cols.Add(c)
        Next
        W.Write(CByte(&H81)) : W.Write(CUShort(cols.Count))
        For Each c In cols
            W.Write(0) : W.Write(CUShort(1)) : WriteTypeInfo(c) : W.Write(BVar(c.Name))
        Next
        For Each a In rows
            W.Write(CByte(&HD1))
            For i = 0 To cols.Count - 1
                WriteValue(cols(i), a(i))
            Next
        Next
        Done(CByte(If(inProc, &HFF, &HFD)), &H11, &HC1, rows.Count)
    End Sub
#End Region

#Region "Tokens and values"
    Private Shared Function Body(d As Byte()) As BinaryReader
        Dim r As New BinaryReader(New MemoryStream(d))
        r.BaseStream.Position = r.ReadInt32() ' skip ALL_HEADERS
        Return r
    End Function

    ' Transaction descriptor from ALL_HEADERS (header type 2), 0 if none.
    Private Shared Function Descriptor(d As Byte()) As Long
        Dim pos = 4
        While pos < BitConverter.ToInt32(d, 0)
            If BitConverter.ToUInt16(d, pos + 4) = 2 Then Return BitConverter.ToInt64(d, pos + 6)
            pos += BitConverter.ToInt32(d, pos)
        End While
        Return 0
    End Function

    Private Shared Function BVar(s As String) As Byte()
        Return New Byte() {CByte(s.Length)}.Concat(Encoding.Unicode.GetBytes(s)).ToArray()
    End Function

    Private Sub Token(t As Byte, data As Byte())
        W.Write(t) : W.Write(CUShort(data.Length)) : W.Write(data)
    End Sub

    Private Sub EnvChange(kind As Byte, newValue As Byte(), oldValue As Byte())
        Token(&HE3, New Byte() {kind}.Concat(newValue).Concat(oldValue).ToArray())
    End Sub

    Private Sub Done(t As Byte, status As Integer, curCmd As Integer, count As Long)
        W.Write(t) : W.Write(CUShort(status)) : W.Write(CUShort(curCmd)) : W.Write(count)
    End Sub

    Private Sub ErrorToken(number As Integer, cls As Byte, msg As String)
        Dim ms As New MemoryStream, e As New BinaryWriter(ms)
        e.Write(number) : e.Write(CByte(1)) : e.Write(cls)
        e.Write(CUShort(msg.Length)) : e.Write(Encoding.Unicode.GetBytes(msg))
        e.Write(BVar("SqlServer")) : e.Write(BVar("")) : e.Write(1)
        Token(&HAA, ms.ToArray())
    End Sub

    Private Shared Sub ReadTypeInfo(r As BinaryReader, t As TdsType)
        t.T = r.ReadByte()
        Select Case t.T
            Case &H26, &H68, &H6D, &H6F, &H6E, &H24 : t.Len = r.ReadByte()
            Case &H6A, &H6C : t.Len = r.ReadByte() : t.Prec = r.ReadByte() : t.Scale = r.ReadByte()
            Case &HE7, &HA7, &HEF, &HAF : t.Len = r.ReadUInt16() : r.ReadBytes(5)
            Case &HA5, &HAD : t.Len = r.ReadUInt16()
            Case &H2A : t.Scale = r.ReadByte()
            Case &H28
            ' Any parameter type not listed, such as time, datetimeoffset or xml, throws here, and
            ' the exception ends the session through Run's handler. SQL Server accepts those
            ' types.
            Case Else : Throw New NotSupportedException("TDS type 0x" & Hex(t.T))
        End Select
    End Sub

    Private Shared Function ReadValue(r As BinaryReader, t As TdsType) As Object
        Select Case t.T
            Case &HE7, &HA7, &HEF, &HAF, &HA5, &HAD
                Dim b As Byte() = Nothing
                If t.Len = &HFFFF Then
                    If r.ReadInt64() = -1 Then Return DBNull.Value
                    Dim ms As New MemoryStream
                    Do
                        Dim n = r.ReadInt32()
                        If n = 0 Then Exit Do
                        ms.Write(r.ReadBytes(n), 0, n)
                    Loop
                    b = ms.ToArray()
                Else
                    Dim n = r.ReadUInt16()
                    If n = &HFFFF Then Return DBNull.Value
                    b = r.ReadBytes(n)
                End If
                If t.T = &HE7 OrElse t.T = &HEF Then Return Encoding.Unicode.GetString(b)
                If t.T = &HA7 OrElse t.T = &HAF Then Return New String(b.Select(Function(x) ChrW(x)).ToArray())
                Return b
        End Select
        Dim len = r.ReadByte()
        If len = 0 Then Return DBNull.Value
        Select Case t.T
            Case &H26 : Return If(len = 1, CLng(r.ReadByte()), If(len = 2, r.ReadInt16(), If(len = 4, r.ReadInt32(), r.ReadInt64())))
            Case &H68 : Return r.ReadByte() <> 0
            Case &H6D : Return If(len = 4, CDbl(r.ReadSingle()), r.ReadDouble())
            Case &H6F
                If len = 4 Then Return New Date(1900, 1, 1).AddDays(r.ReadUInt16()).AddMinutes(r.ReadUInt16())
                Return New Date(1900, 1, 1).AddDays(r.ReadInt32()).AddTicks(CLng(Math.Round(r.ReadUInt32() * 100000.0 / 3)))
            Case &H6E
                If len = 4 Then Return r.ReadInt32() / 10000D
                Dim hi = r.ReadInt32()
                Return ((CLng(hi) << 32) Or r.ReadUInt32()) / 10000D
            Case &H6A, &H6C
                Dim positive = r.ReadByte() = 1
                Dim m(15) As Byte
                r.ReadBytes(len - 1).CopyTo(m, 0)
                Return New Decimal(BitConverter.ToInt32(m, 0), BitConverter.ToInt32(m, 4), BitConverter.ToInt32(m, 8), Not positive, t.Scale)
            Case &H24 : Return New Guid(r.ReadBytes(16))
            Case &H28 : Return New Date(1, 1, 1).AddDays(Days3(r.ReadBytes(3)))
            Case Else ' DATETIME2N: time in 10^-scale seconds, then date
                Dim tb(7) As Byte
                r.ReadBytes(len - 3).CopyTo(tb, 0)
                Return New Date(1, 1, 1).AddTicks(BitConverter.ToInt64(tb, 0) * CLng(10 ^ (7 - t.Scale))).AddDays(Days3(r.ReadBytes(3)))
        End Select
    End Function

    Private Shared Function Days3(b As Byte()) As Integer
        Return b(0) Or (CInt(b(1)) << 8) Or (CInt(b(2)) << 16)
    End Function

    ' TYPE_INFO of the types this server writes; False for a type it does not write.
    Private Function WriteTypeInfo(t As TdsType) As Boolean
        Select Case t.T
            Case &H26, &H68, &H6D, &H6F : W.Write(t.T) : W.Write(CByte(t.Len))
            Case &H6A, &H6C : W.Write(t.T) : W.Write(CByte(17)) : W.Write(t.Prec) : W.Write(t.Scale)
            Case &HE7, &HA7, &HEF, &HAF : W.Write(t.T) : W.Write(CUShort(t.Len)) : W.Write(Collation)
            Case &HA5, &HAD : W.Write(t.T) : W.Write(CUShort(t.Len))
            Case Else : Return False
        End Select
        Return True
    End Function

    Private Sub WriteValue(t As TdsType, v As Object)
        Dim isNull = v Is Nothing OrElse TypeOf v Is DBNull
        Select Case t.T
            Case &HE7, &HA7, &HEF, &HAF, &HA5, &HAD
                Dim b As Byte() = Nothing
                If isNull Then
                ElseIf t.T = &HA5 OrElse t.T = &HAD Then
                    b = If(TypeOf v Is Byte(), CType(v, Byte()), Encoding.UTF8.GetBytes(Tsql.Str(v)))
                ElseIf t.T = &HE7 OrElse t.T = &HEF Then
                    b = Encoding.Unicode.GetBytes(Tsql.Str(v))
                Else
                    b = Tsql.Str(v).Select(Function(ch) CByte(If(AscW(ch) < 256, AscW(ch), 63))).ToArray()
                End If
                If t.Len = &HFFFF Then ' PLP: total length, one chunk, terminator
                    If b Is Nothing Then W.Write(-1L) : Return
                    W.Write(CLng(b.Length))
                    If b.Length > 0 Then W.Write(b.Length) : W.Write(b)
                    W.Write(0)
                ElseIf b Is Nothing Then
                    W.Write(&HFFFFUS)
                Else
                    W.Write(CUShort(b.Length)) : W.Write(b)
                End If
                Return
        End Select
        If isNull Then W.Write(CByte(0)) : Return
        Select Case t.T
            Case &H26
                W.Write(CByte(t.Len))
                Dim n = If(TypeOf v Is ULong, CLng(CULng(v) And Long.MaxValue), CLng(v))
                Select Case t.Len
                    Case 1 : W.Write(CByte(n And 255))
                    Case 2 : W.Write(CShort(n))
                    Case 4 : W.Write(CInt(n))
                    Case Else : W.Write(n)
                End Select
            Case &H68 : W.Write(CByte(1)) : W.Write(CByte(If(CBool(v), 1, 0)))
            Case &H6D
                W.Write(CByte(t.Len))
                If t.Len = 4 Then W.Write(CSng(v)) Else W.Write(CDbl(v))
            Case &H6F
                Dim d = CDate(v)
                ' Dates before 1753 are sent as 1 January 1753, and times are rounded to the
                ' datetime type's 1/300-second step. SQL Server sends a date or datetime2 column
                ' at its full range and precision.
                If d.Year < 1753 Then d = New Date(1753, 1, 1)
                Dim ticks = Math.Min(25919999L, CLng(Math.Round(d.TimeOfDay.Ticks * 3 / 100000.0)))
                W.Write(CByte(8)) : W.Write((d.Date - New Date(1900, 1, 1)).Days) : W.Write(CInt(ticks))
            Case &H6A, &H6C
                Dim d = Decimal.Round(CDec(v), Math.Min(CInt(t.Scale), 28), MidpointRounding.AwayFromZero)
                Dim bits = Decimal.GetBits(d)
                Dim m = New BigInteger(bits(0) And &HFFFFFFFFL) + (New BigInteger(bits(1) And &HFFFFFFFFL) << 32) + (New BigInteger(bits(2) And &HFFFFFFFFL) << 64)
                m *= BigInteger.Pow(10, t.Scale - ((bits(3) >> 16) And 255))
                Dim mb(15) As Byte
                Array.Copy(m.ToByteArray(), mb, Math.Min(16, m.ToByteArray().Length))
                W.Write(CByte(17)) : W.Write(CByte(If(d < 0, 0, 1))) : W.Write(mb)
        End Select
    End Sub
#End Region
End Class
