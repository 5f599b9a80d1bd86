' Stand-in for SQL Server, which no machine here has. It listens on 127.0.0.1 only, speaks the
' TDS protocol as far as the program's System.Data.SqlClient uses it (PRELOGIN, LOGIN7, SQL batches,
' RPC sp_executesql, transaction manager requests) and hands the SQL to SQLite through
' Microsoft.Data.Sqlite. Each Initial Catalog is its own SQLite file in the data folder, created from
' the schema script on first use. Sign-in is not rebuilt: any user and password are let in.
'
' Usage: SqlServerStandIn <port> <data folder> <schema script>
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Numerics
Imports System.Text
Imports System.Text.RegularExpressions
Imports System.Threading
Imports Microsoft.Data.Sqlite

Module Program

    Friend DataFolder As String
    Friend SchemaScript As String
    Friend ReadOnly CreationLock As New Object

    Sub Main(args As String())
        If args.Length < 3 Then
            Console.Error.WriteLine("Usage: SqlServerStandIn <port> <data folder> <schema script>")
            Environment.Exit(2)
        End If
        DataFolder = Path.GetFullPath(args(1))
        SchemaScript = Path.GetFullPath(args(2))
        Directory.CreateDirectory(DataFolder)
        Dim listener As New TcpListener(IPAddress.Loopback, CInt(args(0)))
        listener.Start()
        Console.WriteLine("SQL Server stand-in listening on 127.0.0.1:" & args(0) & ", data in " & DataFolder)
        Do
            Dim client As TcpClient = listener.AcceptTcpClient()
            Dim t As New Thread(Sub() Call New Session(client).Run())
            t.IsBackground = True
            t.Start()
        Loop
    End Sub

    ''' <summary>Opens the SQLite file of a catalog, creating it from the schema script the first time.</summary>
    Friend Function OpenCatalog(catalog As String) As SqliteConnection
        ' An empty Initial Catalog opens master in this stub, while SQL Server opens the login's
        ' default database.
        If catalog = "" Then catalog = "master"
        ' Catalogs whose names differ only in characters other than letters, digits, underscore
        ' and hyphen share one file here: "a.b" and "a b" both open a_b.db. SQL Server keeps them
        ' apart.
        Dim file As String = Path.Combine(DataFolder, Regex.Replace(catalog, "[^\w\-]", "_") & ".db")
        SyncLock CreationLock
            Dim isNew As Boolean = Not IO.File.Exists(file)
            Dim conn As New SqliteConnection("Data Source=" & file & ";Default Timeout=30")
            conn.Open()
            Using cmd = conn.CreateCommand()
                cmd.CommandText = "PRAGMA journal_mode=WAL; PRAGMA foreign_keys=ON; PRAGMA busy_timeout=30000;"
                cmd.ExecuteNonQuery()
            End Using
            ' A catalog that does not exist is created here from the schema script, where SQL
            ' Server refuses a login to a database that does not exist.
            If isNew Then
                For Each batch As String In Regex.Split(IO.File.ReadAllText(SchemaScript), "^\s*GO\s*$", RegexOptions.Multiline Or RegexOptions.IgnoreCase)
                    If batch.Trim() = "" Then Continue For
                    Using cmd = conn.CreateCommand()
                        cmd.CommandText = Translate(batch)
                        cmd.ExecuteNonQuery()
                    End Using
                Next
            End If
            Return conn
        End SyncLock
    End Function

    ''' <summary>Rewrites the T-SQL that SQLite does not take: dbo prefixes, convert(datetime, x, 102), isnull.</summary>
    Friend Function Translate(sql As String) As String
        sql = Regex.Replace(sql, "(\[dbo\]|\bdbo)\.", "", RegexOptions.IgnoreCase)
        ' convert(datetime, x, n) becomes (x) whatever the style n, so the text reaches SQLite
        ' unparsed, where SQL Server converts it to a datetime by that style.
        sql = Regex.Replace(sql, "\bconvert\s*\(\s*datetime\s*,\s*((?:[^()]|\((?<d>)|\)(?<-d>))*?)\s*,\s*\d+\s*\)", "($1)", RegexOptions.IgnoreCase)
        sql = Regex.Replace(sql, "\bisnull\s*\(", "ifnull(", RegexOptions.IgnoreCase)
        Return sql
    End Function

End Module

''' <summary>One client connection: its SQLite connection and its transaction count.</summary>
Friend Class Session

    Private Const DateFormat As String = "yyyy-MM-dd HH:mm:ss.fff"
    Private ReadOnly Shared Collation As Byte() = {&H9, &H4, &HD0, &H0, &H34}
    Private Shared NextTransactionId As Long = 0

    Private ReadOnly mClient As TcpClient
    Private ReadOnly mStream As NetworkStream
    Private mPacketSize As Integer = 4096
    Private mDb As SqliteConnection
    Private mTranCount As Integer
    Private mTranId As Long

    Public Sub New(client As TcpClient)
        mClient = client
        mStream = client.GetStream()
    End Sub

    Public Sub Run()
        Try
            Do
                Dim type As Byte, status As Byte
                Dim payload As Byte() = ReadMessage(type, status)
                If payload Is Nothing Then Exit Do
                ' Status 0x08 resets the pooled connection; 0x10 keeps its transaction.
                If (status And &H8) <> 0 AndAlso (status And &H10) = 0 AndAlso mTranCount > 0 Then EndTransaction(False)
                Select Case type
                    Case &H12 : Send(&H4, PreloginResponse())
                    Case &H10 : Send(&H4, Login(payload))
                    Case &H1 : Send(&H4, Batch(payload))
                    Case &H3 : Send(&H4, Rpc(payload))
                    Case &HE : Send(&H4, TransactionRequest(payload))
                    Case &H6
                        Dim w As New TdsWriter
                        w.Done(&HFD, &H20, 0, 0)
                        Send(&H4, w.ToArray())
                    Case Else
                        Dim w As New TdsWriter
                        w.ErrorToken(50000, 16, "Unsupported request type " & type)
                        w.Done(&HFD, &H2, 0, 0)
                        Send(&H4, w.ToArray())
                End Select
            Loop
        Catch ex As IOException
        Catch ex As Exception
            Console.Error.WriteLine("Session error: " & ex.ToString())
        Finally
            Try
                If mTranCount > 0 Then EndTransaction(False)
                If mDb IsNot Nothing Then mDb.Dispose()
            Catch
            End Try
            mClient.Close()
        End Try
    End Sub

#Region "Packets"

    Private Function ReadExact(count As Integer) As Byte()
        Dim buf(count - 1) As Byte
        Dim read As Integer = 0
        While read < count
            Dim n As Integer = mStream.Read(buf, read, count - read)
            If n = 0 Then Return Nothing
            read += n
        End While
        Return buf
    End Function

    Private Function ReadMessage(ByRef type As Byte, ByRef status As Byte) As Byte()
        Dim ms As New MemoryStream
        Dim first As Boolean = True
        Do
            Dim header As Byte() = ReadExact(8)
            If header Is Nothing Then Return Nothing
            If first Then
                type = header(0)
                status = header(1)
                first = False
            End If
            Dim length As Integer = (CInt(header(2)) << 8) Or header(3)
            Dim body As Byte() = ReadExact(length - 8)
            If body Is Nothing Then Return Nothing
            ms.Write(body, 0, body.Length)
            If (header(1) And &H1) <> 0 Then Exit Do
        Loop
        Return ms.ToArray()
    End Function

    Private Sub Send(type As Byte, data As Byte())
        Dim max As Integer = mPacketSize - 8
        Dim offset As Integer = 0
        Dim packetId As Byte = 1
        Do
            Dim size As Integer = Math.Min(max, data.Length - offset)
            Dim last As Boolean = offset + size >= data.Length
            Dim packet(size + 7) As Byte
            packet(0) = type
            packet(1) = If(last, CByte(1), CByte(0))
            packet(2) = CByte((size + 8) >> 8)
            packet(3) = CByte((size + 8) And &HFF)
            packet(6) = packetId
            Buffer.BlockCopy(data, offset, packet, 8, size)
            mStream.Write(packet, 0, packet.Length)
            packetId = CByte((packetId + 1) And &HFF)
            offset += size
            If last Then Exit Do
        Loop
        mStream.Flush()
    End Sub

#End Region

#Region "Login"

    Private Function PreloginResponse() As Byte()
        ' VERSION, ENCRYPTION (not supported), INSTOPT, THREADID, MARS, then the terminator.
        Dim options As Byte()() = {New Byte() {11, 0, &HC, &H38, 0, 0}, New Byte() {2}, New Byte() {0}, New Byte() {}, New Byte() {0}}
        Dim ms As New MemoryStream
        Dim offset As Integer = options.Length * 5 + 1
        For i As Integer = 0 To options.Length - 1
            ms.WriteByte(CByte(i))
            ms.WriteByte(CByte(offset >> 8)) : ms.WriteByte(CByte(offset And &HFF))
            ms.WriteByte(0) : ms.WriteByte(CByte(options(i).Length))
            offset += options(i).Length
        Next
        ms.WriteByte(&HFF)
        For Each o As Byte() In options
            ms.Write(o, 0, o.Length)
        Next
        Return ms.ToArray()
    End Function

    Private Function Login(p As Byte()) As Byte()
        Dim tdsVersion As UInteger = BitConverter.ToUInt32(p, 4)
        Dim requested As Integer = BitConverter.ToInt32(p, 8)
        If requested >= 512 AndAlso requested <= 32767 Then mPacketSize = requested
        Dim catalog As String = Encoding.Unicode.GetString(p, BitConverter.ToUInt16(p, 68), BitConverter.ToUInt16(p, 70) * 2)
        Dim w As New TdsWriter
        Try
            mDb = OpenCatalog(catalog)
        Catch ex As Exception
            w.ErrorToken(4060, 11, "Cannot open database """ & catalog & """ requested by the login. " & ex.Message)
            w.Done(&HFD, &H2, 0, 0)
            Return w.ToArray()
        End Try
        w.EnvChange(1, TdsWriter.BVarChar(catalog), TdsWriter.BVarChar("master"))
        w.EnvChange(2, TdsWriter.BVarChar("us_english"), TdsWriter.BVarChar(""))
        w.EnvChange(7, TdsWriter.BVarByte(Collation), TdsWriter.BVarByte(New Byte() {}))
        w.EnvChange(4, TdsWriter.BVarChar(mPacketSize.ToString()), TdsWriter.BVarChar("4096"))
        ' LOGINACK: interface, TDS version (high byte first), program name, program version.
        Dim name As Byte() = TdsWriter.BVarChar("Microsoft SQL Server")
        w.Byte(&HAD)
        w.U16(CUShort(1 + 4 + name.Length + 4))
        w.Byte(1)
        w.Bytes(New Byte() {CByte(tdsVersion >> 24), CByte((tdsVersion >> 16) And &HFF), CByte((tdsVersion >> 8) And &HFF), CByte(tdsVersion And &HFF)})
        w.Bytes(name)
        w.Bytes(New Byte() {11, 0, &HC, &H38})
        w.Done(&HFD, 0, 0, 0)
        Return w.ToArray()
    End Function

#End Region

#Region "Requests"

    Private Shared Function SkipHeaders(p As Byte()) As Integer
        Return BitConverter.ToInt32(p, 0)
    End Function

    Private Function Batch(p As Byte()) As Byte()
        Dim start As Integer = SkipHeaders(p)
        Dim sql As String = Encoding.Unicode.GetString(p, start, p.Length - start)
        Dim w As New TdsWriter
        Execute(w, sql, New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase), Nothing, "", False)
        Return w.ToArray()
    End Function

    Private Function Rpc(p As Byte()) As Byte()
        Dim r As New TdsReader(p, SkipHeaders(p))
        Dim procName As String
        Dim nameLength As Integer = r.U16()
        If nameLength = &HFFFF Then
            Dim procId As Integer = r.U16()
            ' Every procedure other than sp_executesql, named or sent by id, is refused below with
            ' error 2812, while SQL Server runs its system procedures.
            procName = If(procId = 10, "sp_executesql", "proc#" & procId)
        Else
            procName = Encoding.Unicode.GetString(r.Bytes(nameLength * 2))
        End If
        r.U16() ' option flags
        Dim values As New List(Of Object)
        Dim names As New List(Of String)
        Dim defaults As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)
        While r.Position < p.Length
            Dim pname As String = Encoding.Unicode.GetString(r.Bytes(r.Byte() * 2))
            Dim flags As Byte = r.Byte()
            Dim value As Object = r.Value(r.TypeInfo())
            names.Add(pname)
            values.Add(value)
            If (flags And &H2) <> 0 Then defaults.Add(pname)
        End While
        Dim w As New TdsWriter
        If procName.ToLower() <> "sp_executesql" OrElse values.Count = 0 Then
            w.ErrorToken(2812, 16, "Could not find stored procedure '" & procName & "'.")
            w.Done(&HFE, &H2, 0, 0)
            Return w.ToArray()
        End If
        Dim parameters As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)
        For i As Integer = 2 To names.Count - 1
            If Not defaults.Contains(names(i)) Then parameters(names(i)) = values(i)
        Next
        Execute(w, CStr(values(0)), parameters, defaults, If(values.Count > 1, CStr(values(1)), ""), True)
        Return w.ToArray()
    End Function

    Private Function TransactionRequest(p As Byte()) As Byte()
        Dim r As New TdsReader(p, SkipHeaders(p))
        Dim request As Integer = r.U16()
        Dim w As New TdsWriter
        Select Case request
            Case 5 ' begin
                ' The isolation level and name carried by the begin request are not read here, and
                ' SQLite's own transaction is used, while SQL Server applies the requested level.
                BeginTransaction(w)
            Case 7, 8 ' commit, rollback
                r.Bytes(r.Byte() * 2) ' transaction name
                Dim flags As Byte = If(r.Position < p.Length, r.Byte(), CByte(0))
                If mTranCount = 0 Then
                    w.ErrorToken(3902, 16, "The " & If(request = 7, "COMMIT", "ROLLBACK") & " TRANSACTION request has no corresponding BEGIN TRANSACTION.")
                    w.Done(&HFD, &H2, 0, 0)
                    Return w.ToArray()
                End If
                Dim oldId As Long = mTranId
                If request = 7 AndAlso mTranCount > 1 Then
                    mTranCount -= 1
                Else
                    EndTransaction(request = 7)
                    w.EnvChange(If(request = 7, CByte(9), CByte(10)), TdsWriter.BVarByte(New Byte() {}), TdsWriter.BVarByte(BitConverter.GetBytes(oldId)))
                End If
                If (flags And 1) <> 0 Then BeginTransaction(w)
            Case Else
                w.ErrorToken(8501, 16, "Distributed transactions are not supported by this server.")
                w.Done(&HFD, &H2, 0, 0)
                Return w.ToArray()
        End Select
        w.Done(&HFD, 0, 0, 0)
        Return w.ToArray()
    End Function

    ''' <summary>A begin inside an open transaction only raises the count, as @@TRANCOUNT does.</summary>
    Private Sub BeginTransaction(w As TdsWriter)
        If mTranCount = 0 Then
            Using cmd = mDb.CreateCommand()
                cmd.CommandText = "BEGIN"
                cmd.ExecuteNonQuery()
            End Using
            mTranId = Interlocked.Increment(NextTransactionId)
            w.EnvChange(8, TdsWriter.BVarByte(BitConverter.GetBytes(mTranId)), TdsWriter.BVarByte(New Byte() {}))
        End If
        mTranCount += 1
    End Sub

    Private Sub EndTransaction(commit As Boolean)
        mTranCount = 0
        Using cmd = mDb.CreateCommand()
            cmd.CommandText = If(commit, "COMMIT", "ROLLBACK")
            cmd.ExecuteNonQuery()
        End Using
    End Sub

#End Region

#Region "Execution"

    Private Sub Execute(w As TdsWriter, sql As String, parameters As Dictionary(Of String, Object), defaults As HashSet(Of String), declaration As String, isRpc As Boolean)
        Dim doneToken As Byte = If(isRpc, CByte(&HFF), CByte(&HFD))
        ' Every parameter named in the text must have come with a value.
        For Each m As Match In Regex.Matches(Regex.Replace(sql, "'[^']*'", "''"), "(?<![@\w])@\w+")
            ' Any @name in a plain batch fails in this stub, even one the batch declares: "DECLARE
            ' @x int; SELECT @x" gives error 137 here but runs on SQL Server. String literals are
            ' blanked first, so '@x' in quotes does not count.
            If Not isRpc Then
                w.ErrorToken(137, 15, "Must declare the scalar variable """ & m.Value & """.")
                Finish(w, isRpc, True)
                Return
            ElseIf Not parameters.ContainsKey(m.Value) Then
                w.ErrorToken(8178, 16, "The parameterized query '(" & declaration & ")" & sql & "' expects the parameter '" & m.Value & "', which was not supplied.")
                Finish(w, isRpc, True)
                Return
            End If
        Next
        Try
            Using cmd = mDb.CreateCommand()
                cmd.CommandText = Translate(sql)
                For Each kv In parameters
                    If cmd.CommandText.IndexOf(kv.Key, StringComparison.OrdinalIgnoreCase) >= 0 Then cmd.Parameters.AddWithValue(kv.Key, ToSqlite(kv.Value))
                Next
                Using rd = cmd.ExecuteReader()
                    Do
                        If rd.FieldCount > 0 Then WriteResult(w, rd, doneToken)
                    Loop While rd.NextResult()
                    ' Only the first word of the text is looked at, so a request gets at most one
                    ' row count, and none when it starts with another word. SQL Server sends a
                    ' count for each statement.
                    Dim verb As String = Regex.Match(sql, "^\s*(\w+)").Groups(1).Value.ToUpper()
                    If verb = "INSERT" OrElse verb = "UPDATE" OrElse verb = "DELETE" Then
                        w.Done(doneToken, &H11, If(verb = "INSERT", &HC3, If(verb = "DELETE", &HC4, &HC5)), Math.Max(rd.RecordsAffected, 0))
                    End If
                End Using
            End Using
            Finish(w, isRpc, False)
        Catch ex As SqliteException
            Dim number As Integer, severity As Byte
            Dim message As String = TranslateError(ex.Message, number, severity)
            w.ErrorToken(number, severity, message)
            Finish(w, isRpc, True)
        End Try
    End Sub

    Private Shared Sub Finish(w As TdsWriter, isRpc As Boolean, failed As Boolean)
        If isRpc Then
            w.Byte(&H79) : w.Int(If(failed, 1, 0))
            w.Done(&HFE, If(failed, &H2, 0), 0, 0)
        Else
            w.Done(&HFD, If(failed, &H2, 0), 0, 0)
        End If
    End Sub

    ''' <summary>SQL Server's number, severity and words for the SQLite errors the program can meet.</summary>
    Private Shared Function TranslateError(msg As String, ByRef number As Integer, ByRef severity As Byte) As String
        Dim m As Match
        severity = 16
        m = Regex.Match(msg, "UNIQUE constraint failed: (\w+)\.(\w+)")
        If m.Success Then
            ' Every UNIQUE failure is reported as a primary-key violation of a constraint named
            ' PK_ plus the table, while SQL Server names the real constraint and uses 2601 for a
            ' unique index.
            number = 2627 : severity = 14
            Return "Violation of PRIMARY KEY constraint 'PK_" & m.Groups(1).Value & "'. Cannot insert duplicate key in object 'dbo." & m.Groups(1).Value & "'."
        End If
        m = Regex.Match(msg, "no such table: (\w+)")
        If m.Success Then
            number = 208
            Return "Invalid object name '" & m.Groups(1).Value & "'."
        End If
        m = Regex.Match(msg, "(no such column: |has no column named )([\w\.]+)")
        If m.Success Then
            number = 207
            Return "Invalid column name '" & m.Groups(2).Value.Split("."c).Last() & "'."
        End If
        m = Regex.Match(msg, "NOT NULL constraint failed: (\w+)\.(\w+)")
        If m.Success Then
            number = 515
            Return "Cannot insert the value NULL into column '" & m.Groups(2).Value & "', table 'dbo." & m.Groups(1).Value & "'; column does not allow nulls. INSERT fails."
        End If
        If msg.Contains("FOREIGN KEY constraint failed") Then
            number = 547
            Return "The statement conflicted with a FOREIGN KEY constraint. The statement has been terminated."
        End If
        m = Regex.Match(msg, "near ""([^""]*)"": syntax error")
        If m.Success Then
            number = 102 : severity = 15
            Return "Incorrect syntax near '" & m.Groups(1).Value & "'."
        End If
        number = 50000
        Return msg
    End Function

    Private Shared Function ToSqlite(value As Object) As Object
        If value Is Nothing Then Return DBNull.Value
        If TypeOf value Is Date Then Return CDate(value).ToString(DateFormat, Globalization.CultureInfo.InvariantCulture)
        If TypeOf value Is Decimal Then Return CDbl(value)
        If TypeOf value Is Boolean Then Return If(CBool(value), 1L, 0L)
        Return value
    End Function

    Private Enum ColumnKind
        Int
        BigInt
        NVarChar
        DateTime
        [Decimal]
        Float
        Bit
    End Enum

    ''' <summary>One result set: the columns typed from their declared SQLite type, or from the values.</summary>
    Private Shared Sub WriteResult(w As TdsWriter, rd As SqliteDataReader, doneToken As Byte)
        Dim n As Integer = rd.FieldCount
        Dim rows As New List(Of Object())
        While rd.Read()
            Dim row(n - 1) As Object
            rd.GetValues(row)
            rows.Add(row)
        End While
        Dim kinds(n - 1) As ColumnKind
        For i As Integer = 0 To n - 1
            Dim decl As String = ""
            Try
                decl = If(rd.GetDataTypeName(i), "").ToUpper()
            Catch
            End Try
            kinds(i) = KindOf(decl, rows, i)
        Next
        w.Byte(&H81)
        w.U16(CUShort(n))
        For i As Integer = 0 To n - 1
            w.Int(0)
            w.U16(1)
            Select Case kinds(i)
                Case ColumnKind.Int : w.Bytes(New Byte() {&H26, 4})
                Case ColumnKind.BigInt : w.Bytes(New Byte() {&H26, 8})
                Case ColumnKind.DateTime : w.Bytes(New Byte() {&H6F, 8})
                Case ColumnKind.Decimal : w.Bytes(New Byte() {&H6A, 9, 18, 4})
                Case ColumnKind.Float : w.Bytes(New Byte() {&H6D, 8})
                Case ColumnKind.Bit : w.Bytes(New Byte() {&H68, 1})
                Case Else
                    w.Byte(&HE7) : w.U16(8000) : w.Bytes(Collation)
            End Select
            w.Bytes(TdsWriter.BVarChar(rd.GetName(i)))
        Next
        For Each row As Object() In rows
            w.Byte(&HD1)
            For i As Integer = 0 To n - 1
                WriteValue(w, kinds(i), row(i))
            Next
        Next
        w.Done(doneToken, &H11, &HC1, rows.Count)
    End Sub

    Private Shared Function KindOf(decl As String, rows As List(Of Object()), i As Integer) As ColumnKind
        If decl.Contains("BIGINT") Then Return ColumnKind.BigInt
        If decl.Contains("INT") Then Return ColumnKind.Int
        If decl.Contains("CHAR") OrElse decl.Contains("TEXT") Then Return ColumnKind.NVarChar
        If decl.Contains("DATE") OrElse decl.Contains("TIME") Then Return ColumnKind.DateTime
        If decl.Contains("DEC") OrElse decl.Contains("NUMERIC") OrElse decl.Contains("MONEY") Then Return ColumnKind.Decimal
        If decl.Contains("FLOAT") OrElse decl.Contains("REAL") Then Return ColumnKind.Float
        If decl.Contains("BIT") Then Return ColumnKind.Bit
        Dim kind As ColumnKind = ColumnKind.NVarChar
        For Each row In rows
            If TypeOf row(i) Is Long Then
                kind = If(CLng(row(i)) > Integer.MaxValue OrElse CLng(row(i)) < Integer.MinValue, ColumnKind.BigInt, If(kind = ColumnKind.BigInt, kind, ColumnKind.Int))
            ElseIf TypeOf row(i) Is Double Then
                Return ColumnKind.Float
            ElseIf row(i) IsNot DBNull.Value Then
                Return ColumnKind.NVarChar
            End If
        Next
        Return kind
    End Function

    Private Shared Sub WriteValue(w As TdsWriter, kind As ColumnKind, v As Object)
        If v Is DBNull.Value OrElse v Is Nothing Then
            If kind = ColumnKind.NVarChar Then w.U16(&HFFFF) Else w.Byte(0)
            Return
        End If
        Select Case kind
            Case ColumnKind.Int : w.Byte(4) : w.Int(Convert.ToInt32(v))
            Case ColumnKind.BigInt : w.Byte(8) : w.Bytes(BitConverter.GetBytes(Convert.ToInt64(v)))
            Case ColumnKind.Bit : w.Byte(1) : w.Byte(If(Convert.ToInt64(v) <> 0, CByte(1), CByte(0)))
            Case ColumnKind.Float : w.Byte(8) : w.Bytes(BitConverter.GetBytes(Convert.ToDouble(v)))
            Case ColumnKind.DateTime
                Dim d As Date
                If TypeOf v Is String Then
                    d = Date.Parse(CStr(v), Globalization.CultureInfo.InvariantCulture)
                Else
                    d = Convert.ToDateTime(v)
                End If
                w.Byte(8)
                w.Int(CInt((d.Date - New Date(1900, 1, 1)).TotalDays))
                w.Int(CInt(Math.Round(d.TimeOfDay.TotalMilliseconds * 0.3)))
            Case ColumnKind.Decimal
                ' Decimal values are scaled by 10000, so they are rounded to four decimal places
                ' whatever the column declares, while SQL Server keeps the declared scale.
                Dim unscaled As Long = CLng(Math.Round(Convert.ToDecimal(v, Globalization.CultureInfo.InvariantCulture) * 10000D))
                w.Byte(9)
                w.Byte(If(unscaled < 0, CByte(0), CByte(1)))
                w.Bytes(BitConverter.GetBytes(Math.Abs(unscaled)))
            Case Else
                Dim b As Byte() = Encoding.Unicode.GetBytes(Convert.ToString(v, Globalization.CultureInfo.InvariantCulture))
                w.U16(CUShort(b.Length))
                w.Bytes(b)
        End Select
    End Sub

#End Region

End Class

''' <summary>Builds a token stream, little-endian.</summary>
Friend Class TdsWriter
    Private ReadOnly ms As New MemoryStream

    Public Sub [Byte](b As Byte)
        ms.WriteByte(b)
    End Sub
    Public Sub Bytes(b As Byte())
        ms.Write(b, 0, b.Length)
    End Sub
    Public Sub U16(v As Integer)
        Bytes(BitConverter.GetBytes(CUShort(v And &HFFFF)))
    End Sub
    Public Sub Int(v As Integer)
        Bytes(BitConverter.GetBytes(v))
    End Sub
    Public Function ToArray() As Byte()
        Return ms.ToArray()
    End Function

    Public Shared Function BVarChar(s As String) As Byte()
        Dim b As Byte() = Encoding.Unicode.GetBytes(s)
        Dim r(b.Length) As Byte
        r(0) = CByte(s.Length)
        Buffer.BlockCopy(b, 0, r, 1, b.Length)
        Return r
    End Function

    Public Shared Function BVarByte(b As Byte()) As Byte()
        Dim r(b.Length) As Byte
        r(0) = CByte(b.Length)
        Buffer.BlockCopy(b, 0, r, 1, b.Length)
        Return r
    End Function

    Public Sub Done(token As Byte, status As Integer, curCmd As Integer, count As Long)
        [Byte](token)
        U16(status)
        U16(curCmd)
        Bytes(BitConverter.GetBytes(count))
    End Sub

    Public Sub EnvChange(type As Byte, newValue As Byte(), oldValue As Byte())
        [Byte](&HE3)
        U16(1 + newValue.Length + oldValue.Length)
        [Byte](type)
        Bytes(newValue)
        Bytes(oldValue)
    End Sub

    Public Sub ErrorToken(number As Integer, severity As Byte, message As String)
        Dim msg As Byte() = Encoding.Unicode.GetBytes(message)
        Dim server As Byte() = BVarChar("SCONTISTICA")
        Dim proc As Byte() = BVarChar("")
        [Byte](&HAA)
        U16(4 + 1 + 1 + 2 + msg.Length + server.Length + proc.Length + 4)
        Int(number)
        [Byte](1)
        [Byte](severity)
        U16(message.Length)
        Bytes(msg)
        Bytes(server)
        Bytes(proc)
        Int(1)
    End Sub
End Class

''' <summary>Reads the parameters of an RPC request.</summary>
Friend Class TdsReader
    Private ReadOnly p As Byte()
    Public Position As Integer

    Public Structure TypeInfoData
        Public Type As Byte
        Public MaxLength As Integer
        Public Scale As Byte
    End Structure

    Public Sub New(data As Byte(), start As Integer)
        p = data
        Position = start
    End Sub

    Public Function [Byte]() As Byte
        Position += 1
        Return p(Position - 1)
    End Function
    Public Function U16() As Integer
        Position += 2
        Return BitConverter.ToUInt16(p, Position - 2)
    End Function
    Public Function Int() As Integer
        Position += 4
        Return BitConverter.ToInt32(p, Position - 4)
    End Function
    Public Function Bytes(n As Integer) As Byte()
        Dim r(n - 1) As Byte
        Buffer.BlockCopy(p, Position, r, 0, n)
        Position += n
        Return r
    End Function

    Public Function TypeInfo() As TypeInfoData
        Dim t As New TypeInfoData With {.Type = [Byte]()}
        Select Case t.Type
            Case &H30, &H32 : t.MaxLength = 1
            Case &H34 : t.MaxLength = 2
            Case &H38, &H3B, &H3A, &H7A : t.MaxLength = 4
            Case &H7F, &H3E, &H3D, &H3C : t.MaxLength = 8
            Case &H26, &H68, &H6D, &H6F, &H6E, &H24 : t.MaxLength = [Byte]()
            Case &H6A, &H6C
                t.MaxLength = [Byte]()
                [Byte]()
                t.Scale = [Byte]()
            Case &H28
            Case &H29, &H2A, &H2B : t.Scale = [Byte]()
            Case &HA5, &HAD : t.MaxLength = U16()
            Case &HA7, &HAF, &HE7, &HEF
                t.MaxLength = U16()
                Bytes(5)
            Case &H63, &H23
                t.MaxLength = Int()
                Bytes(5)
            Case &H22 : t.MaxLength = Int()
            Case Else
                Throw New NotSupportedException("TDS type 0x" & t.Type.ToString("X2"))
        End Select
        Return t
    End Function

    Public Function Value(t As TypeInfoData) As Object
        Select Case t.Type
            Case &H30, &H32, &H34, &H38, &H7F, &H3E, &H3B, &H3D, &H3A, &H3C, &H7A
                Return Fixed(t.Type, Bytes(t.MaxLength))
            Case &H26, &H68, &H6D, &H6F, &H6E, &H24, &H6A, &H6C, &H28, &H29, &H2A, &H2B
                Dim n As Integer = [Byte]()
                If n = 0 Then Return Nothing
                Dim b As Byte() = Bytes(n)
                Select Case t.Type
                    Case &H26 : Return If(n = 1, b(0), If(n = 2, CLng(BitConverter.ToInt16(b, 0)), If(n = 4, CLng(BitConverter.ToInt32(b, 0)), BitConverter.ToInt64(b, 0))))
                    Case &H68 : Return b(0) <> 0
                    Case &H6D : Return If(n = 4, CDbl(BitConverter.ToSingle(b, 0)), BitConverter.ToDouble(b, 0))
                    Case &H6F : Return Fixed(If(n = 4, CByte(&H3A), CByte(&H3D)), b)
                    Case &H6E : Return Fixed(If(n = 4, CByte(&H7A), CByte(&H3C)), b)
                    Case &H24 : Return New Guid(b)
                    Case &H6A, &H6C
                        Dim mag As New BigInteger(b.Skip(1).Concat(New Byte() {0}).ToArray())
                        Dim d As Decimal = CDec(mag) / CDec(Math.Pow(10, t.Scale))
                        Return If(b(0) = 0, -d, d)
                    Case &H28 : Return New Date(1, 1, 1).AddDays(b(0) Or (CInt(b(1)) << 8) Or (CInt(b(2)) << 16))
                    Case Else
                        Dim timeLen As Integer = If(t.Type = &H2B, n - 5, If(t.Type = &H2A, n - 3, n))
                        Dim ticks As Long = 0
                        For i As Integer = timeLen - 1 To 0 Step -1
                            ticks = (ticks << 8) Or b(i)
                        Next
                        ticks *= CLng(Math.Pow(10, 7 - t.Scale))
                        If t.Type = &H29 Then Return New TimeSpan(ticks)
                        Dim days As Integer = b(timeLen) Or (CInt(b(timeLen + 1)) << 8) Or (CInt(b(timeLen + 2)) << 16)
                        Return New Date(1, 1, 1).AddDays(days).AddTicks(ticks)
                End Select
            Case &HA5, &HAD, &HA7, &HAF, &HE7, &HEF
                Dim b As Byte()
                If t.MaxLength = &HFFFF Then
                    b = Plp()
                    If b Is Nothing Then Return Nothing
                Else
                    Dim n As Integer = U16()
                    If n = &HFFFF Then Return Nothing
                    b = Bytes(n)
                End If
                Return Decode(t.Type, b)
            Case &H63, &H23, &H22
                Dim n As Integer = Int()
                If n = -1 Then Return Nothing
                Return Decode(If(t.Type = &H63, CByte(&HE7), If(t.Type = &H23, CByte(&HA7), CByte(&HA5))), Bytes(n))
        End Select
        Return Nothing
    End Function

    Private Function Plp() As Byte()
        Dim total As Long = BitConverter.ToInt64(Bytes(8), 0)
        If total = -1 Then Return Nothing
        Dim ms As New MemoryStream
        Do
            Dim chunk As Integer = Int()
            If chunk = 0 Then Exit Do
            ms.Write(Bytes(chunk), 0, chunk)
        Loop
        Return ms.ToArray()
    End Function

    Private Shared Function Decode(type As Byte, b As Byte()) As Object
        Select Case type
            Case &HE7, &HEF : Return Encoding.Unicode.GetString(b)
            Case &HA7, &HAF : Return Encoding.Latin1.GetString(b)
            Case Else : Return b
        End Select
    End Function

    Private Shared Function Fixed(type As Byte, b As Byte()) As Object
        Select Case type
            Case &H30 : Return CLng(b(0))
            Case &H32 : Return b(0) <> 0
            Case &H34 : Return CLng(BitConverter.ToInt16(b, 0))
            Case &H38 : Return CLng(BitConverter.ToInt32(b, 0))
            Case &H7F : Return BitConverter.ToInt64(b, 0)
            Case &H3E : Return BitConverter.ToDouble(b, 0)
            Case &H3B : Return CDbl(BitConverter.ToSingle(b, 0))
            Case &H3D
                Return New Date(1900, 1, 1).AddDays(BitConverter.ToInt32(b, 0)).AddMilliseconds(Math.Round(BitConverter.ToUInt32(b, 4) / 0.3))
            Case &H3A
                Return New Date(1900, 1, 1).AddDays(BitConverter.ToUInt16(b, 0)).AddMinutes(BitConverter.ToUInt16(b, 2))
            Case &H3C
                Return CDec((CLng(BitConverter.ToInt32(b, 0)) << 32) Or BitConverter.ToUInt32(b, 4)) / 10000D
            Case &H7A : Return CDec(BitConverter.ToInt32(b, 0)) / 10000D
        End Select
        Return Nothing
    End Function
End Class
