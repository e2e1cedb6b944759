' Stand-in for SQL Server (the Database Engine that LorneVio's SqlClient code talks to): a TDS 7.4
' listener on 127.0.0.1 without encryption. It checks the login against its own user and
' password, runs SQL batches and the sp_executesql calls of parameterised commands on an SQLite
' file per database (DATABASE.db in its folder, made on first use) through the same T-SQL
' translation as the SQL CE stand-in, and answers typed rows, row counts and errors (a duplicate key
' as error 2627). sys.databases lists the database files.
' Usage: mono SqlServer.exe PORT FOLDER USER PASSWORD
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Text
Imports Mono.Data.Sqlite

Module Server

    Private folder As String
    Private user As String
    Private password As String
    Private Const PacketSize As Integer = 4096

    Sub Main(ByVal args As String())
        folder = args(1)
        user = args(2)
        password = args(3)
        Directory.CreateDirectory(folder)
        Dim listener As New TcpListener(IPAddress.Loopback, CInt(args(0)))
        listener.Start()
        Console.WriteLine("READY SQL Server stand-in on 127.0.0.1," & args(0))
        Do
            Dim client As TcpClient = listener.AcceptTcpClient()
            Dim t As New Threading.Thread(Sub() Serve(client))
            t.IsBackground = True
            t.Start()
        Loop
    End Sub

    ' One connection: prelogin, login, then batches and calls until the client goes.
    Private Sub Serve(ByVal client As TcpClient)
        Dim s As NetworkStream = client.GetStream()
        Dim db As SqliteConnection = Nothing
        Try
            Do
                Dim type As Integer
                Dim msg As Byte() = ReadMessage(s, type)
                If msg Is Nothing Then Exit Do
                Dim reply As New MemoryStream
                Select Case type
                    ' The prelogin answer offers no encryption, so the login and everything after
                    ' it travel as plain text. SQL Server supports TLS and encrypts at least the
                    ' login packet when both sides allow it.
                    Case &H12 ' prelogin: version, no encryption, instance ok, no MARS
                        Dim w As New BinaryWriter(reply)
                        Dim options As Byte()() = {New Byte() {11, 0, 0, 0, 0, 0}, New Byte() {2}, New Byte() {0}, New Byte() {0}}
                        Dim tokens As Byte() = {0, 1, 2, 4}
                        Dim offset As Integer = tokens.Length * 5 + 1
                        For i As Integer = 0 To tokens.Length - 1
                            w.Write(tokens(i)) : WriteBE(w, offset) : WriteBE(w, options(i).Length)
                            offset += options(i).Length
                        Next
                        w.Write(CByte(&HFF))
                        For Each o As Byte() In options
                            w.Write(o)
                        Next
                        Send(s, 4, reply.ToArray)
                        Continue Do
                    Case &H10
                        db = Login(msg, reply)
                    Case &H1
                        Batch(db, Encoding.Unicode.GetString(msg, SkipHeaders(msg), msg.Length - SkipHeaders(msg)), Nothing, reply, False)
                    Case &H3
                        Rpc(db, msg, reply)
                    ' Any other message type, such as a transaction manager request or an
                    ' attention, is not acted on and gets only a DONE with the error bit. SQL
                    ' Server carries these requests out.
                    Case Else
                        Done(reply, &HFD, 0, 0)
                End Select
                Send(s, 4, reply.ToArray)
                If db Is Nothing Then Exit Do
            Loop
        Catch ex As IOException
        Finally
            If db IsNot Nothing Then db.Close()
            client.Close()
        End Try
    End Sub

    ' LOGIN7: the user, the password (each byte nibble-swapped and XORed with A5) and the database.
    Private Function Login(ByVal m As Byte(), ByVal reply As MemoryStream) As SqliteConnection
        Dim field = Function(at As Integer) Encoding.Unicode.GetString(m, BitConverter.ToUInt16(m, at), BitConverter.ToUInt16(m, at + 2) * 2)
        Dim name As String = field(40)
        Dim pw As Byte() = New Byte(BitConverter.ToUInt16(m, 46) * 2 - 1) {}
        For i As Integer = 0 To pw.Length - 1
            Dim b As Integer = m(BitConverter.ToUInt16(m, 44) + i) Xor &HA5
            pw(i) = CByte(((b And &HF) << 4) Or (b >> 4))
        Next
        Dim database As String = field(68)
        If database = "" Then database = "master"
        If name <> user OrElse Encoding.Unicode.GetString(pw) <> password Then
            ErrorToken(reply, 18456, 14, "Login failed for user '" & name & "'.")
            Done(reply, &HFD, 2, 0)
            Return Nothing
        End If
        ' Whatever database the login names becomes an SQLite file, created on opening if missing,
        ' so a login never fails for an unknown database. SQL Server refuses such a login with
        ' error 4060.
        Dim db As New SqliteConnection("Data Source=" & Path.Combine(folder, database & ".db"))
        db.Open()
        Dim w As New BinaryWriter(reply)
        EnvChange(w, 1, database, "master")
        Dim collation As Byte() = {&H9, &H4, &HD0, &H0, &H34}
        w.Write(CByte(&HE3)) : w.Write(CUShort(3 + collation.Length)) : w.Write(CByte(7)) : w.Write(CByte(collation.Length)) : w.Write(collation) : w.Write(CByte(0))
        ' The packet size is fixed at 4096, whatever size the client asks for in LOGIN7. SQL
        ' Server agrees to the requested size.
        EnvChange(w, 4, PacketSize.ToString, PacketSize.ToString)
        Dim prog As Byte() = Encoding.Unicode.GetBytes("SQL Server")
        w.Write(CByte(&HAD)) : w.Write(CUShort(1 + 4 + 1 + prog.Length + 4)) : w.Write(CByte(1))
        w.Write(New Byte() {&H74, 0, 0, 4}) : w.Write(CByte(prog.Length \ 2)) : w.Write(prog) : w.Write(New Byte() {11, 0, 0, 0})
        Done(reply, &HFD, 0, 0)
        Return db
    End Function

    ' RPC: only sp_executesql (id 10 or by name): the statement, its declarations, then the values.
    Private Sub Rpc(ByVal db As SqliteConnection, ByVal m As Byte(), ByVal reply As MemoryStream)
        Dim r As New BinaryReader(New MemoryStream(m))
        r.BaseStream.Position = SkipHeaders(m)
        ' The procedure's name or id is skipped without a check, so any called procedure has its
        ' first value run as the statement. SQL Server runs the procedure that is named.
        Dim nameLength As Integer = r.ReadUInt16()
        If nameLength = &HFFFF Then r.ReadUInt16() Else r.ReadBytes(nameLength * 2)
        r.ReadUInt16()
        Dim values As New List(Of KeyValuePair(Of String, Object))
        Do While r.BaseStream.Position < m.Length
            Dim pname As String = Encoding.Unicode.GetString(r.ReadBytes(r.ReadByte() * 2))
            r.ReadByte()
            values.Add(New KeyValuePair(Of String, Object)(pname, ReadValue(r)))
        Loop
        Batch(db, CStr(values(0).Value), values.Skip(2), reply, True)
        reply.WriteByte(&H79) : reply.Write(BitConverter.GetBytes(0), 0, 4)
        Done(reply, &HFE, 0, 0)
    End Sub

    ' A parameter's TYPE_INFO and value, as SqlClient sends them.
    Private Function ReadValue(ByVal r As BinaryReader) As Object
        Dim type As Byte = r.ReadByte()
        Select Case type
            Case &HE7, &HA7, &HAF, &HEF ' NVARCHAR, VARCHAR, CHAR, NCHAR
                Dim max As Integer = r.ReadUInt16()
                r.ReadBytes(5)
                Dim enc As Encoding = If(type = &HE7 OrElse type = &HEF, Encoding.Unicode, Encoding.GetEncoding(1252))
                If max = &HFFFF Then ' PLP: total length, then chunks up to a zero one
                    If r.ReadUInt64() = &HFFFFFFFFFFFFFFFFUL Then Return DBNull.Value
                    Dim data As New List(Of Byte)
                    Do
                        Dim chunk As Integer = CInt(r.ReadUInt32())
                        If chunk = 0 Then Exit Do
                        data.AddRange(r.ReadBytes(chunk))
                    Loop
                    Return enc.GetString(data.ToArray)
                End If
                Dim length As Integer = r.ReadUInt16()
                If length = &HFFFF Then Return DBNull.Value
                Return enc.GetString(r.ReadBytes(length))
            Case &H6A, &H6C ' DECIMALN, NUMERICN
                r.ReadByte()
                r.ReadByte()
                Dim scale As Integer = r.ReadByte()
                Dim length As Integer = r.ReadByte()
                If length = 0 Then Return DBNull.Value
                Dim positive As Boolean = r.ReadByte() = 1
                Dim digits As Byte() = r.ReadBytes(length - 1)
                Dim v As Decimal = 0
                For i As Integer = digits.Length - 1 To 0 Step -1
                    v = v * 256 + digits(i)
                Next
                Return If(positive, 1, -1) * v / CDec(10 ^ scale)
            Case Else ' INTN, FLTN, BITN, MONEYN, DATETIMN and their fixed forms
                Dim fixedLength As Integer = FixedSize(type)
                Dim length As Integer = If(fixedLength > 0, fixedLength, 0)
                If fixedLength = 0 Then
                    r.ReadByte()
                    length = r.ReadByte()
                End If
                If length = 0 Then Return DBNull.Value
                Dim b As Byte() = r.ReadBytes(length)
                Select Case type
                    Case &H6D, &H3E, &H3B : Return If(length = 8, BitConverter.ToDouble(b, 0), CDbl(BitConverter.ToSingle(b, 0)))
                    Case &H68, &H32 : Return b(0) <> 0
                    Case &H6F, &H3D, &H3A
                        If length = 4 Then Return New Date(1900, 1, 1).AddDays(BitConverter.ToUInt16(b, 0)).AddMinutes(BitConverter.ToUInt16(b, 2))
                        Return New Date(1900, 1, 1).AddDays(BitConverter.ToInt32(b, 0)).AddMilliseconds(Math.Round(BitConverter.ToUInt32(b, 4) * 10 / 3.0))
                    Case &H6E, &H3C, &H7A
                        If length = 4 Then Return BitConverter.ToInt32(b, 0) / 10000D
                        Return ((CLng(BitConverter.ToInt32(b, 0)) << 32) Or BitConverter.ToUInt32(b, 4)) / 10000D
                    Case Else
                        Select Case length
                            Case 1 : Return CLng(b(0))
                            Case 2 : Return CLng(BitConverter.ToInt16(b, 0))
                            Case 4 : Return CLng(BitConverter.ToInt32(b, 0))
                            Case Else : Return BitConverter.ToInt64(b, 0)
                        End Select
                End Select
        End Select
    End Function

    Private Function FixedSize(ByVal type As Byte) As Integer
        Select Case type
            Case &H30, &H32 : Return 1
            Case &H34 : Return 2
            Case &H38, &H3B, &H3A, &H7A : Return 4
            Case &H3E, &H3D, &H3C, &H7F : Return 8
        End Select
        Return 0
    End Function

    ' Runs the statement and writes its rows or count; an SQLite error becomes an ERROR token.
    Private Sub Batch(ByVal db As SqliteConnection, ByVal sql As String, ByVal values As IEnumerable(Of KeyValuePair(Of String, Object)), ByVal reply As MemoryStream, ByVal inProc As Boolean)
        Dim doneToken As Byte = If(inProc, CByte(&HFF), CByte(&HFD))
        sql = TSql.Translate(sql)
        If sql.IndexOf("sys.databases", StringComparison.OrdinalIgnoreCase) >= 0 Then
            Dim names As String = String.Join(" UNION ALL ", Directory.GetFiles(folder, "*.db").Select(Function(f) "SELECT '" & Path.GetFileNameWithoutExtension(f) & "' AS name").ToArray)
            sql = System.Text.RegularExpressions.Regex.Replace(sql, "sys\.databases", "(" & names & ")", System.Text.RegularExpressions.RegexOptions.IgnoreCase)
        End If
        Dim cmd As New SqliteCommand(sql, db)
        If values IsNot Nothing Then
            For Each v As KeyValuePair(Of String, Object) In values
                cmd.Parameters.Add(New SqliteParameter(v.Key, TSql.Value(v.Value)))
            Next
        End If
        Try
            Using rd As SqliteDataReader = cmd.ExecuteReader()
                If rd.FieldCount = 0 Then
                    Done(reply, doneToken, &H10, rd.RecordsAffected)
                    Return
                End If
                Dim rows As New List(Of Object())
                While rd.Read()
                    Dim row(rd.FieldCount - 1) As Object
                    rd.GetValues(row)
                    rows.Add(row)
                End While
                Dim types(rd.FieldCount - 1) As Type
                For i As Integer = 0 To types.Length - 1
                    types(i) = rd.GetFieldType(i)
                    Dim sample As Object = rows.Select(Function(x) x(i)).FirstOrDefault(Function(x) Not IsDBNull(x))
                    If sample IsNot Nothing Then types(i) = sample.GetType
                Next
                Dim w As New BinaryWriter(reply)
                w.Write(CByte(&H81)) : w.Write(CUShort(types.Length))
                For i As Integer = 0 To types.Length - 1
                    w.Write(0) : w.Write(CUShort(1))
                    ' Columns are described with a few fixed types: every integer as an 8-byte
                    ' INTN, every floating or decimal value as an 8-byte FLTN, and anything else
                    ' as NVARCHAR with a fixed collation. SQL Server describes each column by its
                    ' declared type, length and precision.
                    Select Case Type.GetTypeCode(types(i))
                        Case TypeCode.Int16, TypeCode.Int32, TypeCode.Int64, TypeCode.Byte : w.Write(New Byte() {&H26, 8})
                        Case TypeCode.Double, TypeCode.Single, TypeCode.Decimal : w.Write(New Byte() {&H6D, 8})
                        Case TypeCode.Boolean : w.Write(New Byte() {&H68, 1})
                        Case TypeCode.DateTime : w.Write(New Byte() {&H6F, 8})
                        Case Else : w.Write(CByte(&HE7)) : w.Write(CUShort(8000)) : w.Write(New Byte() {&H9, &H4, &HD0, &H0, &H34})
                    End Select
                    Dim colName As Byte() = Encoding.Unicode.GetBytes(rd.GetName(i))
                    w.Write(CByte(colName.Length \ 2)) : w.Write(colName)
                Next
                For Each row As Object() In rows
                    w.Write(CByte(&HD1))
                    For i As Integer = 0 To row.Length - 1
                        WriteValue(w, types(i), row(i))
                    Next
                Next
                Done(reply, doneToken, &H10, rows.Count)
            End Using
        Catch ex As SqliteException
            ' Only a duplicate key gets a SQL Server error number. Every other SQLite failure
            ' comes out as 50000 at severity 16 with SQLite's message, where SQL Server gives the
            ' specific error.
            Dim duplicate As Boolean = ex.Message.Contains("UNIQUE") OrElse ex.Message.Contains("PRIMARY KEY")
            ErrorToken(reply, If(duplicate, 2627, 50000), If(duplicate, 14, 16), If(duplicate, "Violation of PRIMARY KEY constraint. Cannot insert duplicate key. ", "") & ex.Message)
            Done(reply, doneToken, 2, 0)
        End Try
    End Sub

    Private Sub WriteValue(ByVal w As BinaryWriter, ByVal t As Type, ByVal v As Object)
        Dim code As TypeCode = Type.GetTypeCode(t)
        If code = TypeCode.String OrElse code = TypeCode.Object OrElse code = TypeCode.Char Then
            If IsDBNull(v) Then w.Write(CUShort(&HFFFF)) : Return
            ' Text longer than 4000 characters is cut off here, while SQL Server returns the whole
            ' value.
            Dim b As Byte() = Encoding.Unicode.GetBytes(Left(v.ToString, 4000))
            w.Write(CUShort(b.Length)) : w.Write(b)
            Return
        End If
        If IsDBNull(v) Then w.Write(CByte(0)) : Return
        Select Case code
            Case TypeCode.Boolean : w.Write(CByte(1)) : w.Write(CByte(If(CBool(v), 1, 0)))
            Case TypeCode.DateTime
                Dim d As Date = CDate(v)
                w.Write(CByte(8)) : w.Write(CInt((d.Date - New Date(1900, 1, 1)).TotalDays)) : w.Write(CUInt(Math.Round(d.TimeOfDay.TotalMilliseconds * 0.3)))
            Case TypeCode.Double, TypeCode.Single, TypeCode.Decimal : w.Write(CByte(8)) : w.Write(CDbl(v))
            Case Else : w.Write(CByte(8)) : w.Write(CLng(v))
        End Select
    End Sub

    Private Sub Done(ByVal reply As MemoryStream, ByVal token As Byte, ByVal status As Integer, ByVal count As Long)
        Dim w As New BinaryWriter(reply)
        w.Write(token) : w.Write(CUShort(status)) : w.Write(CUShort(0)) : w.Write(count)
    End Sub

    Private Sub ErrorToken(ByVal reply As MemoryStream, ByVal number As Integer, ByVal severity As Byte, ByVal message As String)
        Dim msg As Byte() = Encoding.Unicode.GetBytes(message)
        Dim server As Byte() = Encoding.Unicode.GetBytes("LorneVio")
        Dim w As New BinaryWriter(reply)
        w.Write(CByte(&HAA)) : w.Write(CUShort(4 + 1 + 1 + 2 + msg.Length + 1 + server.Length + 1 + 4))
        w.Write(number) : w.Write(CByte(1)) : w.Write(severity)
        w.Write(CUShort(msg.Length \ 2)) : w.Write(msg) : w.Write(CByte(server.Length \ 2)) : w.Write(server) : w.Write(CByte(0)) : w.Write(1)
    End Sub

    Private Sub EnvChange(ByVal w As BinaryWriter, ByVal type As Byte, ByVal newValue As String, ByVal oldValue As String)
        Dim n As Byte() = Encoding.Unicode.GetBytes(newValue)
        Dim o As Byte() = Encoding.Unicode.GetBytes(oldValue)
        w.Write(CByte(&HE3)) : w.Write(CUShort(1 + 1 + n.Length + 1 + o.Length)) : w.Write(type)
        w.Write(CByte(n.Length \ 2)) : w.Write(n) : w.Write(CByte(o.Length \ 2)) : w.Write(o)
    End Sub

    ' ALL_HEADERS starts with its own total length.
    Private Function SkipHeaders(ByVal m As Byte()) As Integer
        Return BitConverter.ToInt32(m, 0)
    End Function

    Private Sub WriteBE(ByVal w As BinaryWriter, ByVal v As Integer)
        w.Write(CByte(v >> 8)) : w.Write(CByte(v And &HFF))
    End Sub

    ' A message: packets of an 8-byte header (type, status, length) until the end-of-message bit.
    Private Function ReadMessage(ByVal s As Stream, ByRef type As Integer) As Byte()
        Dim data As New MemoryStream
        Do
            Dim header As Byte() = ReadExactly(s, 8)
            If header Is Nothing Then Return Nothing
            type = header(0)
            Dim body As Byte() = ReadExactly(s, (CInt(header(2)) << 8 Or header(3)) - 8)
            If body Is Nothing Then Return Nothing
            data.Write(body, 0, body.Length)
            If (header(1) And 1) = 1 Then Return data.ToArray
        Loop
    End Function

    Private Function ReadExactly(ByVal s As Stream, ByVal count As Integer) As Byte()
        Dim buf(count - 1) As Byte
        Dim got As Integer = 0
        While got < count
            Dim n As Integer = s.Read(buf, got, count - got)
            If n <= 0 Then Return Nothing
            got += n
        End While
        Return buf
    End Function

    Private Sub Send(ByVal s As Stream, ByVal type As Byte, ByVal data As Byte())
        Dim offset As Integer = 0
        Dim id As Byte = 1
        Do
            Dim n As Integer = Math.Min(PacketSize - 8, data.Length - offset)
            Dim last As Boolean = offset + n >= data.Length
            Dim packet(n + 7) As Byte
            packet(0) = type : packet(1) = If(last, CByte(1), CByte(0))
            packet(2) = CByte((n + 8) >> 8) : packet(3) = CByte((n + 8) And &HFF) : packet(6) = id
            Array.Copy(data, offset, packet, 8, n)
            s.Write(packet, 0, packet.Length)
            offset += n
            id = CByte((id + 1) Mod 256)
            If last Then Exit Do
        Loop
    End Sub

End Module
