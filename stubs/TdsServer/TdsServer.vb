' SQL Server stand-in, not SQL Server: a small TDS 7.4 server on this machine (port 1433, or the
' first argument) that hands every statement on to MariaDB, which does the SQL work. It speaks only
' what Mono's System.Data.SqlClient needs for PrjLogin: PRELOGIN without encryption, LOGIN7 (its
' user, password and database open the MariaDB connection), SQL batches, RPC sp_executesql with
' its parameters, "spName @a, @b" run as "CALL spName(@a, @b)", result sets of integers and text,
' row counts, and MariaDB errors sent back as TDS errors.
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Text
Imports System.Text.RegularExpressions
Imports MySqlConnector

Module TdsServer

    ' VERSION 12.0, ENCRYPTION not supported, INSTOPT matched, MARS off.
    Private ReadOnly PreLogin As Byte() = {0, 0, 21, 0, 6, 1, 0, 27, 0, 1, 2, 0, 28, 0, 1, 4, 0, 29, 0, 1, 255, 12, 0, 0, 0, 0, 0, 2, 0, 0}
    ' SQL_Latin1_General_CP1_CI_AS
    Private ReadOnly Collation As Byte() = {9, 4, 208, 0, 52}
    Private MariaDbServer As String = "localhost"

    Sub Main(ByVal args As String())
        If args.Length > 1 Then MariaDbServer = args(1)
        Dim listener As New TcpListener(IPAddress.Loopback, If(args.Length > 0, CInt(args(0)), 1433))
        listener.Start()
        Console.WriteLine("TdsServer listening on " & listener.LocalEndpoint.ToString())
        Do
            Dim client As TcpClient = listener.AcceptTcpClient()
            Dim hilo As New Threading.Thread(Sub() Serve(client))
            hilo.IsBackground = True
            hilo.Start()
        Loop
    End Sub

    Private Sub Serve(ByVal client As TcpClient)
        Dim db As MySqlConnection = Nothing
        Try
            Dim s As NetworkStream = client.GetStream()
            Dim type As Byte
            Do
                Dim msg As Byte() = ReadMessage(s, type)
                Dim ms As New MemoryStream
                Dim w As New BinaryWriter(ms)
                Select Case type
                    Case &H12
                        ms.Write(PreLogin)
                    Case &H10
                        db = Login(msg, w)
                    Case 1
                        Dim headers As Integer = BitConverter.ToInt32(msg, 0)
                        Run(db, Encoding.Unicode.GetString(msg, headers, msg.Length - headers), New List(Of MySqlParameter), w, False)
                    Case 3
                        Rpc(db, msg, w)
                    Case Else
                        ' SQL Server also takes Attention (6) and Transaction Manager (14)
                        ' messages, so cancelling a command or calling
                        ' SqlConnection.BeginTransaction works there. Here any such message
                        ' throws, and the connection ends through Serve's catch.
                        Throw New NotSupportedException("TDS message type " & type)
                End Select
                Send(s, ms.ToArray())
            Loop Until type = &H10 AndAlso db Is Nothing
        Catch ex As EndOfStreamException
        Catch ex As Exception
            Console.WriteLine(ex)
        End Try
        If db IsNot Nothing Then db.Dispose()
        client.Close()
    End Sub

    ' One message: the bodies of its packets up to the one marked end-of-message.
    Private Function ReadMessage(ByVal s As Stream, ByRef type As Byte) As Byte()
        Dim body As New MemoryStream
        Dim header(7) As Byte
        Do
            s.ReadExactly(header)
            type = header(0)
            Dim data(header(2) * 256 + header(3) - 9) As Byte
            s.ReadExactly(data)
            body.Write(data)
        Loop Until (header(1) And 1) = 1
        Return body.ToArray()
    End Function

    ' A tabular-result message, in packets of 4096 bytes at most.
    Private Sub Send(ByVal s As Stream, ByVal body As Byte())
        Dim pos As Integer = 0
        Do
            Dim n As Integer = Math.Min(4088, body.Length - pos)
            s.Write(New Byte() {4, If(pos + n = body.Length, 1, 0), (n + 8) >> 8, (n + 8) And 255, 0, 0, 1, 0})
            s.Write(body, pos, n)
            pos += n
        Loop Until pos = body.Length
    End Sub

    Private Function Login(ByVal msg As Byte(), ByVal w As BinaryWriter) As MySqlConnection
        Dim user As String = Field(msg, 40)
        Dim database As String = Field(msg, 68)
        ' The password is sent with each byte's nibbles swapped and XORed with A5.
        Dim pwd(BitConverter.ToUInt16(msg, 46) * 2 - 1) As Byte
        For i As Integer = 0 To pwd.Length - 1
            Dim b As Integer = msg(BitConverter.ToUInt16(msg, 44) + i) Xor &HA5
            pwd(i) = ((b << 4) Or (b >> 4)) And 255
        Next
        Dim db As New MySqlConnection(New MySqlConnectionStringBuilder With {
            .Server = MariaDbServer, .UserID = user, .Password = Encoding.Unicode.GetString(pwd), .Database = database}.ConnectionString)
        Try
            db.Open()
        Catch ex As MySqlException
            ErrorToken(w, 18456, 14, "Login failed for user '" & user & "'. " & ex.Message)
            Done(w, &HFD, 2, 0)
            Return Nothing
        End Try
        Token(w, &HE3, Join({1}, BVarChar(database), BVarChar("")))
        Token(w, &HE3, Join({7, Collation.Length}, Collation, {0}))
        Token(w, &HE3, Join({4}, BVarChar("4096"), BVarChar("4096")))
        Token(w, &HAD, Join({1, &H74, 0, 0, 4}, BVarChar("TdsServer"), {12, 0, 0, 0}))
        Done(w, &HFD, 0, 0)
        Return db
    End Function

    ' sp_executesql: the statement, the parameter declarations, then the named parameters.
    Private Sub Rpc(ByVal db As MySqlConnection, ByVal msg As Byte(), ByVal w As BinaryWriter)
        Dim r As New BinaryReader(New MemoryStream(msg))
        r.ReadBytes(r.ReadInt32() - 4)
        Dim nameLength As UShort = r.ReadUInt16()
        If nameLength = &HFFFF Then r.ReadUInt16() Else r.ReadBytes(nameLength * 2)
        r.ReadUInt16()
        Dim values As New List(Of MySqlParameter)
        While r.BaseStream.Position < msg.Length
            Dim name As String = Encoding.Unicode.GetString(r.ReadBytes(r.ReadByte() * 2))
            r.ReadByte()
            values.Add(New MySqlParameter(name, ReadValue(r)))
        End While
        Run(db, values(0).Value, values.Skip(2).ToList(), w, True)
    End Sub

    Private Function ReadValue(ByVal r As BinaryReader) As Object
        Select Case r.ReadByte()
            Case &H26
                r.ReadByte()
                Select Case r.ReadByte()
                    Case 0 : Return DBNull.Value
                    Case 1 : Return r.ReadByte()
                    Case 2 : Return r.ReadInt16()
                    Case 4 : Return r.ReadInt32()
                    Case Else : Return r.ReadInt64()
                End Select
            Case &HE7
                Dim maxLength As UShort = r.ReadUInt16()
                r.ReadBytes(5)
                If maxLength < &HFFFF Then
                    Dim length As UShort = r.ReadUInt16()
                    Return If(length = &HFFFF, DBNull.Value, Encoding.Unicode.GetString(r.ReadBytes(length)))
                End If
                ' nvarchar(max): a total length, then chunks up to one of length 0.
                If r.ReadUInt64() = ULong.MaxValue Then Return DBNull.Value
                Dim text As New MemoryStream
                Dim chunk As Integer = r.ReadInt32()
                While chunk > 0
                    text.Write(r.ReadBytes(chunk))
                    chunk = r.ReadInt32()
                End While
                Return Encoding.Unicode.GetString(text.ToArray())
            Case Else
                ' SQL Server accepts parameters of every TDS type. Here anything other than an
                ' integer or nvarchar parameter (for example datetime, bit or decimal) throws, and
                ' the connection ends.
                Throw New NotSupportedException("parameter type")
        End Select
    End Function

    Private Sub Run(ByVal db As MySqlConnection, ByVal sql As String, ByVal parameters As List(Of MySqlParameter), ByVal w As BinaryWriter, ByVal rpc As Boolean)
        Dim llamada As Match = Regex.Match(sql, "^\s*(?!select\b)(\w+)\s+(@\w+(\s*,\s*@\w+)*)\s*;?\s*$", RegexOptions.IgnoreCase)
        If llamada.Success Then sql = "CALL " & llamada.Groups(1).Value & "(" & llamada.Groups(2).Value & ")"
        Dim final As Byte = If(rpc, &HFE, &HFD)
        Try
            Using cmd As New MySqlCommand(sql, db)
                cmd.Parameters.AddRange(parameters.ToArray())
                Using reader As MySqlDataReader = cmd.ExecuteReader()
                    Do
                        If reader.FieldCount > 0 Then WriteResult(reader, w, If(rpc, &HFF, &HFD))
                    Loop While reader.NextResult()
                    Done(w, final, If(reader.RecordsAffected >= 0, &H10, 0), Math.Max(reader.RecordsAffected, 0))
                End Using
            End Using
        Catch ex As MySqlException
            ' SQL Server sends its own message numbers, with severities that depend on the error.
            ' Here each error carries MariaDB's error number, always with severity 16, so
            ' SqlException.Number gives MariaDB's code.
            ErrorToken(w, ex.Number, 16, ex.Message)
            Done(w, final, 2, 0)
        End Try
    End Sub

    ' Integer columns go as bigint, all others as nvarchar(4000) text; NULL stays NULL.
    Private Sub WriteResult(ByVal reader As MySqlDataReader, ByVal w As BinaryWriter, ByVal token As Byte)
        Dim entero(reader.FieldCount - 1) As Boolean
        w.Write(CByte(&H81))
        w.Write(CUShort(reader.FieldCount))
        For i As Integer = 0 To reader.FieldCount - 1
            Dim code As TypeCode = Type.GetTypeCode(reader.GetFieldType(i))
            entero(i) = code >= TypeCode.SByte AndAlso code <= TypeCode.UInt64
            w.Write(0)
            w.Write(CUShort(1))
            ' SQL Server describes each column with its own type. Here every column goes out as
            ' bigint or nvarchar, so the client's GetFieldType gives only Int64 or String, and
            ' dates or decimals arrive as invariant-culture text.
            If entero(i) Then w.Write(New Byte() {&H26, 8}) Else w.Write(Join({&HE7, 64, 31}, Collation))
            w.Write(BVarChar(reader.GetName(i)))
        Next
        Dim rows As Integer = 0
        While reader.Read()
            w.Write(CByte(&HD1))
            For i As Integer = 0 To reader.FieldCount - 1
                If reader.IsDBNull(i) Then
                    If entero(i) Then w.Write(CByte(0)) Else w.Write(UShort.MaxValue)
                ElseIf entero(i) Then
                    w.Write(CByte(8))
                    w.Write(Convert.ToInt64(reader.GetValue(i)))
                Else
                    Dim text As Byte() = Encoding.Unicode.GetBytes(Convert.ToString(reader.GetValue(i), Globalization.CultureInfo.InvariantCulture))
                    w.Write(CUShort(text.Length))
                    w.Write(text)
                End If
            Next
            rows += 1
        End While
        Done(w, token, &H11, rows)
    End Sub

    Private Sub ErrorToken(ByVal w As BinaryWriter, ByVal number As Integer, ByVal severity As Byte, ByVal message As String)
        Dim ms As New MemoryStream
        Dim e As New BinaryWriter(ms)
        e.Write(number)
        e.Write(New Byte() {1, severity})
        e.Write(CUShort(message.Length))
        e.Write(Encoding.Unicode.GetBytes(message))
        e.Write(BVarChar("TdsServer"))
        e.Write(BVarChar(""))
        e.Write(1)
        Token(w, &HAA, ms.ToArray())
    End Sub

    Private Sub Done(ByVal w As BinaryWriter, ByVal token As Byte, ByVal status As UShort, ByVal count As Long)
        w.Write(token)
        w.Write(status)
        w.Write(CUShort(0))
        w.Write(count)
    End Sub

    Private Sub Token(ByVal w As BinaryWriter, ByVal type As Byte, ByVal body As Byte())
        w.Write(type)
        w.Write(CUShort(body.Length))
        w.Write(body)
    End Sub

    ' A LOGIN7 string: its offset and length in characters stand at the given place.
    Private Function Field(ByVal msg As Byte(), ByVal at As Integer) As String
        Return Encoding.Unicode.GetString(msg, BitConverter.ToUInt16(msg, at), BitConverter.ToUInt16(msg, at + 2) * 2)
    End Function

    Private Function BVarChar(ByVal text As String) As Byte()
        Return Join({text.Length}, Encoding.Unicode.GetBytes(text))
    End Function

    Private Function Join(ByVal first As Byte(), ParamArray rest As Byte()()) As Byte()
        Return first.Concat(rest.SelectMany(Function(b) b)).ToArray()
    End Function

End Module
