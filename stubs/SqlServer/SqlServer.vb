'
' SqlServer: a stand-in for Microsoft SQL Server, for running the site on this machine.
' It speaks the part of TDS 7.4 that Mono's System.Data.SqlClient uses (PRELOGIN without
' encryption, LOGIN7, SQL batches, RPC sp_executesql with typed parameters, result sets, errors,
' attention) and runs the statements on SQLite (Microsoft.Data.Sqlite), after translating the
' few T-SQL forms that the pages send and the schema uses.
' Usage: dotnet run --project stubs/SqlServer -- [port] [dbfile]
' Environment: SQL_PORT (14330), SQL_DB (data/app.db), SQL_SCHEMA (src/App_Data/schema.sql).
' A missing database file is created from the schema; an existing one is used as it is.
'
Module SqlServer

    Public DbFile As String

    Sub Main(args As String())
        Dim sRoot As String = Path.Combine(StubDir(), "..", "..")
        Dim sPort As String = If(args.Length > 0, args(0), If(Environment.GetEnvironmentVariable("SQL_PORT"), "14330"))
        DbFile = Path.GetFullPath(If(args.Length > 1, args(1), If(Environment.GetEnvironmentVariable("SQL_DB"), Path.Combine(sRoot, "data", "app.db"))))
        Dim sSchema As String = If(Environment.GetEnvironmentVariable("SQL_SCHEMA"), Path.Combine(sRoot, "src", "App_Data", "schema.sql"))
        If Not File.Exists(DbFile) Then CreateDatabase(sSchema)
        Dim listener As New TcpListener(IPAddress.Loopback, CInt(sPort))
        listener.Start()
        Console.WriteLine("SQL Server stand-in on 127.0.0.1:" & sPort & ", database " & DbFile)
        Do
            Dim client As TcpClient = listener.AcceptTcpClient()
            Dim t As New Thread(Sub() Call New cTdsSession(client).Serve())
            t.IsBackground = True
            t.Start()
        Loop
    End Sub

    ' The folder of SqlServer.vbproj, found upwards from the program's own folder
    Function StubDir() As String
        Dim sDir As String = AppContext.BaseDirectory
        Do Until sDir Is Nothing OrElse File.Exists(Path.Combine(sDir, "SqlServer.vbproj"))
            sDir = Path.GetDirectoryName(sDir.TrimEnd(Path.DirectorySeparatorChar))
        Loop
        Return If(sDir, Directory.GetCurrentDirectory())
    End Function

    Function OpenDb() As SqliteConnection
        Dim conn As New SqliteConnection("Data Source=" & DbFile & ";Pooling=False")
        conn.Open()
        Return conn
    End Function

    ' Run the schema's batches (separated by GO lines) through the translation
    Sub CreateDatabase(sSchema As String)
        Directory.CreateDirectory(Path.GetDirectoryName(DbFile))
        Try
            Using conn As SqliteConnection = OpenDb()
                Using cmd As New SqliteCommand("PRAGMA journal_mode=WAL", conn)
                    cmd.ExecuteNonQuery()
                End Using
                For Each sBatch As String In Regex.Split(File.ReadAllText(sSchema), "^\s*GO\s*$", RegexOptions.Multiline Or RegexOptions.IgnoreCase)
                    For Each sSql As String In SplitStatements(sBatch)
                        Using cmd As New SqliteCommand(Translate(sSql), conn)
                            cmd.ExecuteNonQuery()
                        End Using
                    Next
                Next
            End Using
        Catch
            File.Delete(DbFile)
            Throw
        End Try
    End Sub

    ' Statements of a batch, split at semicolons outside string literals
    Function SplitStatements(sBatch As String) As List(Of String)
        Dim list As New List(Of String)
        For Each m As Match In Regex.Matches(sBatch, "(?:'(?:[^']|'')*'|[^';])+")
            If m.Value.Trim() <> "" Then list.Add(m.Value.Trim())
        Next
        Return list
    End Function

    ' T-SQL to SQLite, outside string literals (matched first and kept as they are)
    Function Translate(sSql As String) As String
        Dim sResult As String = Regex.Replace(sSql,
            "'(?:[^']|'')*'|(?-i:\bN)(?=')|\[dbo\]\.|\bdbo\.|\bSCOPE_IDENTITY\(\s*\)|@@IDENTITY\b|\bGETDATE\(\s*\)|(?<=CHAR|BINARY)\s*\(\s*MAX\s*\)|\bINT\s+IDENTITY\s*\(\s*\d+\s*,\s*\d+\s*\)(?:\s+NOT\s+NULL)?(?:\s+PRIMARY\s+KEY)?",
            Function(m As Match) As String
                Dim s As String = m.Value.ToUpperInvariant()
                If s.StartsWith("'") Then Return m.Value
                If s.StartsWith("INT") Then Return "INTEGER PRIMARY KEY AUTOINCREMENT"
                If s.Contains("IDENTITY") Then Return "last_insert_rowid()"
                If s.StartsWith("GETDATE") Then Return "strftime('%Y-%m-%d %H:%M:%f','now','localtime')"
                Return "" ' N prefix, dbo. prefix, (MAX)
            End Function, RegexOptions.IgnoreCase)
        ' SELECT TOP n ... -> SELECT ... LIMIT n
        Dim mTop As Match = Regex.Match(sResult, "^\s*SELECT\s+(DISTINCT\s+)?TOP\s*\(?\s*(\d+)\s*\)?", RegexOptions.IgnoreCase)
        If mTop.Success Then
            ' TOP is translated only at the very start of a statement, so a TOP inside a subquery
            ' or after a WITH clause reaches SQLite unchanged and fails there.
            sResult = "SELECT " & mTop.Groups(1).Value & sResult.Substring(mTop.Length) & " LIMIT " & mTop.Groups(2).Value
        End If
        Return sResult
    End Function

    Function FormatDate(d As DateTime) As String
        Return d.ToString("yyyy-MM-dd HH:mm:ss.fff", CultureInfo.InvariantCulture)
    End Function

End Module

' One client connection: reads TDS messages, answers each with one tabular response
Public Class cTdsSession

    Const DONE_MORE As Integer = &H1, DONE_ERROR As Integer = &H2, DONE_COUNT As Integer = &H10, DONE_ATTN As Integer = &H20
    ''' <summary>
    ''' Every session reports this one collation, whatever the database holds; SQL Server reports
    ''' the collation of the database in use.
    ''' </summary>
    Shared ReadOnly Collation As Byte() = {&H9, &H4, &HD0, &H0, &H34} ' Latin1_General_CI_AS

    Dim Client As TcpClient
    Dim Stream As NetworkStream
    Dim Conn As SqliteConnection
    Dim PacketSize As Integer = 4096

    Public Sub New(c As TcpClient)
        Client = c
    End Sub

    Public Sub Serve()
        Try
            Client.NoDelay = True
            Stream = Client.GetStream()
            Conn = OpenDb()
            Do
                Dim iType As Integer
                Dim msg As Byte() = ReadMessage(iType)
                Select Case iType
                    Case &H12 : Send(Prelogin())
                    Case &H10 : Send(Login(msg))
                    Case &H1 : Send(RunSql(Encoding.Unicode.GetString(msg, BitConverter.ToInt32(msg, 0), msg.Length - BitConverter.ToInt32(msg, 0)), Nothing, False))
                    Case &H3 : Send(RunRpc(msg))
                    ' Attention is answered with a DONE carrying DONE_ATTN, and nothing is
                    ' cancelled, because each request here is fully answered before the next
                    ' message is read; SQL Server stops the running request.
                    Case &H6 : Send(Tokens(Sub(w) WriteDone(w, &HFD, DONE_ATTN, 0, 0)))
                    Case Else : Throw New NotSupportedException("TDS packet type " & iType & " is not supported")
                End Select
            Loop
        Catch ex As Exception
            If Not TypeOf ex Is IOException Then Console.Error.WriteLine(ex.ToString()) ' else the client closed the connection
        Finally
            If Conn IsNot Nothing Then Conn.Dispose()
            Client.Dispose()
        End Try
    End Sub

    ' One message: the payloads of its packets up to the one with the EOM status bit.
    ' The RESETCONNECTION bit (&H08) of a pooled connection is accepted as it is.
    Function ReadMessage(ByRef iType As Integer) As Byte()
        Dim ms As New MemoryStream
        Dim hdr(7) As Byte
        Do
            Stream.ReadExactly(hdr, 0, 8)
            iType = hdr(0)
            Dim data((hdr(2) * 256 + hdr(3)) - 9) As Byte
            Stream.ReadExactly(data, 0, data.Length)
            ms.Write(data, 0, data.Length)
        Loop Until (hdr(1) And 1) = 1
        Return ms.ToArray()
    End Function

    ' Send a response (type 4) in packets of the negotiated size
    Sub Send(payload As Byte())
        Dim iPos As Integer = 0, iPacket As Integer = 1
        Do
            Dim n As Integer = Math.Min(PacketSize - 8, payload.Length - iPos)
            Dim bLast As Boolean = (iPos + n = payload.Length)
            Dim packet(n + 7) As Byte
            Array.Copy(New Byte() {4, CByte(If(bLast, 1, 0)), CByte((n + 8) >> 8), CByte((n + 8) And &HFF), 0, 0, CByte(iPacket And &HFF), 0}, packet, 8)
            Array.Copy(payload, iPos, packet, 8, n)
            Stream.Write(packet, 0, packet.Length)
            iPos += n
            iPacket += 1
        Loop Until iPos = payload.Length
    End Sub

    Function Tokens(body As Action(Of BinaryWriter)) As Byte()
        Dim ms As New MemoryStream
        body(New BinaryWriter(ms, Encoding.Unicode))
        Return ms.ToArray()
    End Function

    ' A token whose body is preceded by its length (USHORT)
    Sub WriteToken(w As BinaryWriter, iToken As Byte, body As Action(Of BinaryWriter))
        Dim b As Byte() = Tokens(body)
        w.Write(iToken)
        w.Write(CUShort(b.Length))
        w.Write(b)
    End Sub

    Sub WriteBVarchar(w As BinaryWriter, s As String)
        w.Write(CByte(s.Length))
        w.Write(Encoding.Unicode.GetBytes(s))
    End Sub

    Sub WriteDone(w As BinaryWriter, iToken As Byte, iStatus As Integer, iCurCmd As Integer, lCount As Long)
        w.Write(iToken)
        w.Write(CUShort(iStatus))
        w.Write(CUShort(iCurCmd))
        w.Write(lCount)
    End Sub

    ' PRELOGIN answer: VERSION, ENCRYPTION = NOT_SUP, INSTOPT, MARS off
    Function Prelogin() As Byte()
        Return New Byte() {0, 0, 21, 0, 6, 1, 0, 27, 0, 1, 2, 0, 28, 0, 1, 4, 0, 29, 0, 1, &HFF,
                           15, 0, 7, &HD0, 0, 0, 2, 0, 0}
    End Function

    ' LOGIN7 answer: the database asked for, the collation, LOGINACK (TDS 7.4), the packet size
    Function Login(msg As Byte()) As Byte()
        Dim iSize As Integer = BitConverter.ToInt32(msg, 8)
        If iSize < 512 Then iSize = 4096
        ' The database name only goes back to the client in the ENVCHANGE. Every session uses the
        ' same SQLite file, whereas SQL Server would switch to the named database or refuse one
        ' that does not exist.
        Dim sDb As String = Encoding.Unicode.GetString(msg, BitConverter.ToUInt16(msg, 68), BitConverter.ToUInt16(msg, 70) * 2)
        If sDb = "" Then sDb = "master"
        Dim reply As Byte() = Tokens(Sub(w)
                                         WriteToken(w, &HE3, Sub(b)
                                                                 b.Write(CByte(1)) : WriteBVarchar(b, sDb) : WriteBVarchar(b, "master")
                                                             End Sub)
                                         WriteToken(w, &HE3, Sub(b)
                                                                 b.Write(CByte(7)) : b.Write(CByte(5)) : b.Write(Collation) : b.Write(CByte(0))
                                                             End Sub)
                                         ' LOGINACK is sent without looking at the user name or
                                         ' password, so any credentials sign in; SQL Server
                                         ' refuses a failed login.
                                         WriteToken(w, &HAD, Sub(b)
                                                                 b.Write(CByte(1)) : b.Write(New Byte() {&H74, 0, 0, 4})
                                                                 WriteBVarchar(b, "Microsoft SQL Server") : b.Write(New Byte() {15, 0, 7, &HD0})
                                                             End Sub)
                                         WriteToken(w, &HE3, Sub(b)
                                                                 b.Write(CByte(4)) : WriteBVarchar(b, CStr(iSize)) : WriteBVarchar(b, "4096")
                                                             End Sub)
                                         WriteDone(w, &HFD, 0, 0, 0)
                                     End Sub)
        PacketSize = iSize
        Return reply
    End Function

    ' RPC: sp_executesql (ProcID 10 or by name): statement, declarations, then the parameters
    Function RunRpc(msg As Byte()) As Byte()
        Dim r As New BinaryReader(New MemoryStream(msg))
        r.BaseStream.Position = BitConverter.ToInt32(msg, 0) ' skip ALL_HEADERS
        Dim iNameLen As Integer = r.ReadUInt16()
        Dim sProc As String = If(iNameLen = &HFFFF, "#" & r.ReadUInt16(), Encoding.Unicode.GetString(r.ReadBytes(iNameLen * 2)))
        r.ReadUInt16() ' option flags
        Dim aParams As New List(Of KeyValuePair(Of String, Object))
        Do While r.BaseStream.Position < msg.Length
            Dim sName As String = Encoding.Unicode.GetString(r.ReadBytes(r.ReadByte() * 2))
            r.ReadByte() ' status flags
            aParams.Add(New KeyValuePair(Of String, Object)(sName, ReadValue(r)))
        Loop
        If sProc <> "#10" AndAlso Not sProc.Equals("sp_executesql", StringComparison.OrdinalIgnoreCase) Then
            Return Tokens(Sub(w)
                              WriteError(w, "Could not find stored procedure '" & sProc & "'.")
                              WriteDone(w, &HFE, DONE_ERROR, 0, 0)
                          End Sub)
        End If
        ' The declarations string (the second parameter) is skipped, and each value keeps the type
        ' read from its own TYPE_INFO; SQL Server converts the values to the declared types.
        Return RunSql(CStr(aParams(0).Value), aParams.Skip(2).ToList(), True)
    End Function

    ' One typed parameter value (TYPE_INFO and value), as SQLite stores it:
    ' integers and bits as Long, dates as ISO text, money and decimals as Double
    Function ReadValue(r As BinaryReader) As Object
        Dim iType As Integer = r.ReadByte()
        Dim b As Byte()
        Select Case iType
            Case &H26, &H68, &H6D, &H6E, &H6F, &H24 ' INTN, BITN, FLTN, MONEYN, DATETIMN, GUID
                r.ReadByte()
                Dim n As Integer = r.ReadByte()
                If n = 0 Then Return DBNull.Value
                b = r.ReadBytes(n)
                Select Case iType
                    Case &H26
                        Return If(n = 1, CLng(b(0)), If(n = 2, CLng(BitConverter.ToInt16(b, 0)), If(n = 4, CLng(BitConverter.ToInt32(b, 0)), BitConverter.ToInt64(b, 0))))
                    Case &H68
                        Return If(b(0) <> 0, 1L, 0L)
                    Case &H6D
                        Return If(n = 4, CDbl(BitConverter.ToSingle(b, 0)), BitConverter.ToDouble(b, 0))
                    Case &H6E
                        Return If(n = 4, BitConverter.ToInt32(b, 0), (CLng(BitConverter.ToInt32(b, 0)) << 32) Or BitConverter.ToUInt32(b, 4)) / 10000.0
                    Case &H6F
                        If n = 4 Then Return FormatDate(New DateTime(1900, 1, 1).AddDays(BitConverter.ToUInt16(b, 0)).AddMinutes(BitConverter.ToUInt16(b, 2)))
                        Return FormatDate(New DateTime(1900, 1, 1).AddDays(BitConverter.ToInt32(b, 0)).AddTicks(BitConverter.ToUInt32(b, 4) * 100000L \ 3))
                    Case Else
                        Return New Guid(b).ToString()
                End Select
            Case &H6A, &H6C ' DECIMALN, NUMERICN
                r.ReadByte() : r.ReadByte()
                Dim iScale As Byte = r.ReadByte()
                Dim n As Integer = r.ReadByte()
                If n = 0 Then Return DBNull.Value
                Dim bPositive As Boolean = r.ReadByte() = 1
                Dim m(15) As Byte
                Array.Copy(r.ReadBytes(n - 1), m, n - 1)
                Return CDbl(New Decimal(BitConverter.ToInt32(m, 0), BitConverter.ToInt32(m, 4), BitConverter.ToInt32(m, 8), Not bPositive, iScale))
            Case &H2A, &H28 ' DATETIME2N, DATEN
                Dim iScale As Integer = If(iType = &H2A, r.ReadByte(), 0)
                Dim n As Integer = r.ReadByte()
                If n = 0 Then Return DBNull.Value
                b = r.ReadBytes(n)
                Dim lTime As Long = 0
                For i As Integer = n - 4 To 0 Step -1
                    lTime = lTime * 256 + b(i)
                Next
                Dim iDays As Integer = b(n - 3) + b(n - 2) * 256 + b(n - 1) * 65536
                Return FormatDate(New DateTime(1, 1, 1).AddDays(iDays).AddTicks(lTime * CLng(10 ^ (7 - iScale))))
            Case &HE7, &HEF, &HA7, &HAF, &HA5, &HAD ' NVARCHAR, NCHAR, VARCHAR, CHAR, VARBINARY, BINARY
                Dim iMax As Integer = r.ReadUInt16()
                If iType <> &HA5 AndAlso iType <> &HAD Then r.ReadBytes(5) ' collation
                If iMax = &HFFFF Then
                    b = ReadPlp(r)
                Else
                    Dim n As Integer = r.ReadUInt16()
                    b = If(n = &HFFFF, Nothing, r.ReadBytes(n))
                End If
                If b Is Nothing Then Return DBNull.Value
                If iType = &HA5 OrElse iType = &HAD Then Return b
                Return If(iType = &HE7 OrElse iType = &HEF, Encoding.Unicode, Encoding.Latin1).GetString(b)
            Case &H63, &H23 ' NTEXT, TEXT
                r.ReadInt32()
                r.ReadBytes(5) ' collation
                Dim n As Integer = r.ReadInt32()
                If n = -1 Then Return DBNull.Value
                Return If(iType = &H63, Encoding.Unicode, Encoding.Latin1).GetString(r.ReadBytes(n))
        End Select
        Throw New IOException("TDS parameter type " & iType & " is not supported")
    End Function

    ' A partially length-prefixed value: total length, then chunks up to a zero-length one
    Function ReadPlp(r As BinaryReader) As Byte()
        If r.ReadUInt64() = ULong.MaxValue Then Return Nothing
        Dim ms As New MemoryStream
        Do
            Dim n As Integer = r.ReadInt32()
            If n = 0 Then Return ms.ToArray()
            ms.Write(r.ReadBytes(n), 0, n)
        Loop
    End Function

    ' Run the statements of a batch (or of sp_executesql), one result or count for each.
    ' Statements end with DONE (batch) or DONEINPROC (RPC, then one DONEPROC); the first
    ' failing statement sends an ERROR token and ends the batch.
    Function RunSql(sSql As String, aParams As List(Of KeyValuePair(Of String, Object)), bRpc As Boolean) As Byte()
        Return Tokens(Sub(w)
                          Dim aSql As List(Of String) = SplitStatements(sSql)
                          Dim iToken As Byte = If(bRpc, &HFF, &HFD)
                          Dim iStatus As Integer = 0
                          For i As Integer = 0 To aSql.Count - 1
                              Dim iMore As Integer = If(bRpc OrElse i < aSql.Count - 1, DONE_MORE, 0)
                              Dim ms As New MemoryStream
                              Try
                                  RunStatement(New BinaryWriter(ms), aSql(i), aParams, iToken, iMore)
                                  w.Write(ms.ToArray())
                              Catch ex As Exception
                                  Console.Error.WriteLine(ex.Message & " in: " & aSql(i))
                                  WriteError(w, ex.Message)
                                  iStatus = DONE_ERROR
                                  Exit For
                              End Try
                          Next
                          If bRpc Then
                              WriteDone(w, &HFE, iStatus, 0, 0)
                          ElseIf iStatus <> 0 OrElse aSql.Count = 0 Then
                              WriteDone(w, &HFD, iStatus, 0, 0)
                          End If
                      End Sub)
    End Function

    Sub RunStatement(w As BinaryWriter, sSql As String, aParams As List(Of KeyValuePair(Of String, Object)), iToken As Byte, iMore As Integer)
        Dim sT As String = Translate(sSql)
        ' SET statements are answered with an empty DONE and change nothing, so row counts, for
        ' example, still go out after SET NOCOUNT ON, unlike SQL Server.
        If Regex.IsMatch(sT, "^\s*SET\s", RegexOptions.IgnoreCase) Then ' session options: nothing to do
            WriteDone(w, iToken, iMore, 0, 0)
            Return
        End If
        Using cmd As New SqliteCommand(sT, Conn)
            If aParams IsNot Nothing Then
                For Each p As KeyValuePair(Of String, Object) In aParams
                    cmd.Parameters.AddWithValue(p.Key, p.Value)
                Next
            End If
            Using rd As SqliteDataReader = cmd.ExecuteReader()
                If rd.FieldCount = 0 Then
                    If Regex.IsMatch(sT, "^\s*(INSERT|UPDATE|DELETE)\s", RegexOptions.IgnoreCase) Then
                        WriteDone(w, iToken, iMore Or DONE_COUNT, 0, rd.RecordsAffected)
                    Else
                        WriteDone(w, iToken, iMore, 0, 0)
                    End If
                    Return
                End If
                Dim bRow As Boolean = rd.Read()
                Dim aKind(rd.FieldCount - 1) As Char
                w.Write(CByte(&H81)) ' COLMETADATA
                w.Write(CUShort(rd.FieldCount))
                For i As Integer = 0 To rd.FieldCount - 1
                    aKind(i) = ColumnKind(rd, i, bRow)
                    w.Write(0) ' user type
                    w.Write(CUShort(1)) ' nullable
                    Select Case aKind(i)
                        ' Columns go out only as int, bigint, bit, float, datetime or
                        ' nvarchar(max), so decimal and money columns arrive as float and binary
                        ' columns as text; SQL Server sends each column's declared type.
                        Case "I"c : w.Write(New Byte() {&H26, 4})
                        Case "L"c : w.Write(New Byte() {&H26, 8})
                        Case "B"c : w.Write(New Byte() {&H68, 1})
                        Case "F"c : w.Write(New Byte() {&H6D, 8})
                        Case "D"c : w.Write(New Byte() {&H6F, 8})
                        Case Else : w.Write(New Byte() {&HE7, &HFF, &HFF}) : w.Write(Collation) ' NVARCHAR(MAX)
                    End Select
                    WriteBVarchar(w, rd.GetName(i))
                Next
                Dim lRows As Long = 0
                Do While bRow
                    w.Write(CByte(&HD1)) ' ROW
                    For i As Integer = 0 To rd.FieldCount - 1
                        WriteValue(w, aKind(i), rd.GetValue(i))
                    Next
                    lRows += 1
                    bRow = rd.Read()
                Loop
                WriteDone(w, iToken, iMore Or DONE_COUNT, &HC1, lRows)
            End Using
        End Using
    End Sub

    ' The TDS type of a column: by its declared SQLite type, else by the first row's value.
    ' I int, L bigint, B bit, F float, D datetime, S nvarchar
    Function ColumnKind(rd As SqliteDataReader, i As Integer, bRow As Boolean) As Char
        Dim sType As String = rd.GetDataTypeName(i).ToUpperInvariant()
        If sType.Contains("BIGINT") Then Return "L"c
        If sType.Contains("INT") Then
            If bRow AndAlso TypeOf rd.GetValue(i) Is Long AndAlso Math.Abs(CLng(rd.GetValue(i))) > Integer.MaxValue Then Return "L"c
            Return "I"c
        End If
        If sType = "BIT" Then Return "B"c
        If sType.Contains("DATE") OrElse sType.Contains("TIME") Then Return "D"c
        If Regex.IsMatch(sType, "REAL|FLOA|DOUB|DEC|NUMERIC|MONEY") Then Return "F"c
        Return "S"c
    End Function

    ' One column value of a ROW; a value that does not fit the column's type goes as NULL
    Sub WriteValue(w As BinaryWriter, cKind As Char, v As Object)
        Dim inv As CultureInfo = CultureInfo.InvariantCulture
        Dim d As DateTime, dbl As Double, lng As Long
        Dim bNull As Boolean = IsDBNull(v)
        Select Case cKind
            Case "I"c, "L"c
                If bNull OrElse Not Long.TryParse(Convert.ToString(v, inv), NumberStyles.Integer, inv, lng) Then
                    w.Write(CByte(0))
                ElseIf cKind = "I"c Then
                    w.Write(CByte(4)) : w.Write(CInt(lng))
                Else
                    w.Write(CByte(8)) : w.Write(lng)
                End If
            Case "B"c
                Dim s As String = If(bNull, "", Convert.ToString(v, inv).ToLowerInvariant())
                If Double.TryParse(s, NumberStyles.Float, inv, dbl) Then
                    w.Write(CByte(1)) : w.Write(CByte(If(dbl <> 0, 1, 0)))
                ElseIf s = "true" OrElse s = "false" Then
                    w.Write(CByte(1)) : w.Write(CByte(If(s = "true", 1, 0)))
                Else
                    w.Write(CByte(0))
                End If
            Case "F"c
                If bNull OrElse Not Double.TryParse(Convert.ToString(v, inv), NumberStyles.Float, inv, dbl) Then
                    w.Write(CByte(0))
                Else
                    w.Write(CByte(8)) : w.Write(dbl)
                End If
            Case "D"c
                If bNull OrElse Not DateTime.TryParse(Convert.ToString(v, inv), inv, DateTimeStyles.None, d) Then
                    w.Write(CByte(0))
                Else
                    w.Write(CByte(8))
                    w.Write(CInt((d.Date - New DateTime(1900, 1, 1)).TotalDays))
                    w.Write(CUInt(Math.Min(Math.Round(d.TimeOfDay.TotalMilliseconds * 0.3), 25919999)))
                End If
            Case Else ' PLP: total length, one chunk, terminator
                If bNull Then
                    w.Write(ULong.MaxValue)
                Else
                    ' A byte array is decoded as UTF-8 and sent as text, where SQL Server would
                    ' return the raw bytes of a varbinary column.
                    Dim b As Byte() = Encoding.Unicode.GetBytes(If(TypeOf v Is Byte(), Encoding.UTF8.GetString(CType(v, Byte())), Convert.ToString(v, inv)))
                    w.Write(CULng(b.Length))
                    If b.Length > 0 Then w.Write(b.Length) : w.Write(b)
                    w.Write(0)
                End If
        End Select
    End Sub

    ' ERROR token, severity 16, so that the client raises a SqlException with the message
    Sub WriteError(w As BinaryWriter, sMessage As String)
        WriteToken(w, &HAA, Sub(b)
                                b.Write(50000) : b.Write(CByte(1)) : b.Write(CByte(16))
                                b.Write(CUShort(sMessage.Length)) : b.Write(Encoding.Unicode.GetBytes(sMessage))
                                WriteBVarchar(b, "") : WriteBVarchar(b, "")
                                b.Write(1)
                            End Sub)
    End Sub

End Class
