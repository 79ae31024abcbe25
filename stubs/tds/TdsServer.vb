' A stand-in for SQL Server: a small TDS listener for Mono's SqlClient, over SQLite. Each catalog
' is the SQLite file <catalog>.db in the data folder. It speaks PRELOGIN (no encryption), LOGIN7
' (any user), SQL_BATCH and RPC sp_executesql with nvarchar, money, smalldatetime, datetime,
' decimal, int and float parameters (bound by name), and answers with result sets of NVARCHAR
' columns, row counts or errors. The T-SQL the program sends and SQLite lacks is translated:
' CONVERT(varchar(n), x, 20) and CONVERT(varchar(n), x, 1), and DELETE without FROM.
' Usage: tds.exe [port] [data folder]; defaults: TDS_PORT or 14330, TDS_DATA or ./Data.
Imports System.Globalization
Imports System.Net
Imports System.Net.Sockets
Imports System.Text.RegularExpressions
Imports System.Threading
Imports Mono.Data.Sqlite

Public Module TdsServer
    Private ReadOnly Collation As Byte() = {&H9, &H4, &HD0, &H0, &H34}
    Private Const PacketSize As Integer = 4096

    Public Sub Main(ByVal args As String())
        Dim port As Integer = CInt(If(args.Length > 0, args(0), If(Environment.GetEnvironmentVariable("TDS_PORT"), "14330")))
        Dim folder As String = If(args.Length > 1, args(1), If(Environment.GetEnvironmentVariable("TDS_DATA"), "Data"))
        Dim listener As TcpListener = Start(port, folder)
        Console.WriteLine("TDS stand-in listening on 127.0.0.1:" & CType(listener.LocalEndpoint, IPEndPoint).Port)
        Thread.Sleep(Timeout.Infinite)
    End Sub

    ''' <summary>Listens on 127.0.0.1 at the port (0 for any free one) and serves each client on a thread.</summary>
    Public Function Start(ByVal port As Integer, ByVal folder As String) As TcpListener
        SqliteFunction.RegisterFunction(GetType(MoneyStyle1))
        ' Only loopback connections are accepted, whereas SQL Server can listen on any network
        ' interface.
        Dim listener As New TcpListener(IPAddress.Loopback, port)
        listener.Start()
        Dim accept As New Thread(
            Sub()
                While True
                    Dim client As TcpClient = listener.AcceptTcpClient()
                    Dim session As New Thread(Sub() Serve(client, folder))
                    session.IsBackground = True
                    session.Start()
                End While
            End Sub)
        accept.IsBackground = True
        accept.Start()
        Return listener
    End Function

    Private Sub Serve(ByVal client As TcpClient, ByVal folder As String)
        Dim stream As NetworkStream = client.GetStream()
        Dim database As SqliteConnection = Nothing
        Try
            While True
                Dim type As Integer
                Dim message As Byte() = ReadMessage(stream, type)
                If message Is Nothing Then Exit While
                Dim reply As New MemoryStream
                Select Case type
                    Case &H12 ' PRELOGIN: version, no encryption, no instance, no MARS
                        Dim w As New BinaryWriter(reply)
                        ' Encryption is always reported as not supported, whatever the client asks
                        ' for, so a session never switches to TLS as it can with SQL Server.
                        Dim options As Byte()() = {New Byte() {9, 0, 0, 0, 0, 0}, New Byte() {2}, New Byte() {0}, New Byte() {0}}
                        Dim tokens As Byte() = {0, 1, 2, 4}
                        Dim offset As Integer = options.Length * 5 + 1
                        For i As Integer = 0 To options.Length - 1
                            w.Write(tokens(i))
                            w.Write(BigEndian(offset))
                            w.Write(BigEndian(options(i).Length))
                            offset += options(i).Length
                        Next
                        w.Write(CByte(&HFF))
                        For Each data As Byte() In options
                            w.Write(data)
                        Next
                    Case &H10 ' LOGIN7
                        ' Only the database name is read from LOGIN7. User name and password are
                        ' never checked, while SQL Server refuses a bad login. The catalog only
                        ' names a SQLite file to open, rather than a database that must already
                        ' exist on the server.
                        Dim catalog As String = LoginString(message, 68)
                        database = New SqliteConnection("Data Source=" & Path.Combine(folder, catalog & ".db"))
                        database.Open()
                        Dim w As New BinaryWriter(reply)
                        EnvChange(w, 1, Unicode(catalog), Unicode("master"))
                        Dim ack As New MemoryStream
                        Dim a As New BinaryWriter(ack)
                        a.Write(CByte(1))
                        a.Write(New Byte() {&H74, 0, 0, 4})
                        BVarChar(a, "TDS stand-in")
                        a.Write(New Byte() {1, 0, 0, 0})
                        w.Write(CByte(&HAD))
                        w.Write(CShort(ack.Length))
                        w.Write(ack.ToArray())
                        EnvChange(w, 4, Unicode(CStr(PacketSize)), Unicode(CStr(PacketSize)))
                        Dim collationChange As New MemoryStream
                        collationChange.WriteByte(7)
                        collationChange.WriteByte(CByte(Collation.Length))
                        collationChange.Write(Collation, 0, Collation.Length)
                        collationChange.WriteByte(0)
                        w.Write(CByte(&HE3))
                        w.Write(CShort(collationChange.Length))
                        w.Write(collationChange.ToArray())
                        Done(w, &HFD, 0, 0)
                    Case 1 ' SQL_BATCH: ALL_HEADERS, then the text
                        Dim skip As Integer = BitConverter.ToInt32(message, 0)
                        Execute(database, Encoding.Unicode.GetString(message, skip, message.Length - skip), New List(Of SqliteParameter), New BinaryWriter(reply), False)
                    Case 3 ' RPC: sp_executesql
                        Dim r As New BinaryReader(New MemoryStream(message))
                        r.ReadBytes(r.ReadInt32() - 4)
                        Dim procedure As UShort = r.ReadUInt16()
                        ' The procedure name or id is skipped, so every RPC runs as sp_executesql:
                        ' the first parameter is the statement, the second (the declarations list)
                        ' is dropped, and the rest are bound by name; SQL Server would run the
                        ' procedure it names.
                        r.ReadBytes(If(procedure = &HFFFF, 2, procedure * 2))
                        r.ReadUInt16()
                        Dim sql As String = Nothing
                        Dim parameters As New List(Of SqliteParameter)
                        Dim index As Integer = 0
                        While r.BaseStream.Position < r.BaseStream.Length
                            Dim name As String = Encoding.Unicode.GetString(r.ReadBytes(r.ReadByte() * 2))
                            r.ReadByte()
                            Dim value As Object = ReadValue(r)
                            If index = 0 Then
                                sql = CStr(value)
                            ElseIf index > 1 Then
                                parameters.Add(New SqliteParameter(name, value))
                            End If
                            index += 1
                        End While
                        Execute(database, sql, parameters, New BinaryWriter(reply), True)
                    Case Else
                        ' Any other message type, such as an attention, gets a bare DONE. SQL
                        ' Server acknowledges an attention with the attention bit set in DONE.
                        Done(New BinaryWriter(reply), &HFD, 0, 0)
                End Select
                WriteMessage(stream, reply.ToArray())
            End While
        Catch ex As IOException
        Finally
            If database IsNot Nothing Then database.Close()
            client.Close()
        End Try
    End Sub

    ''' <summary>Runs one statement and writes its result set or row count, or the error.</summary>
    Private Sub Execute(ByVal database As SqliteConnection, ByVal sql As String, ByVal parameters As List(Of SqliteParameter), ByVal w As BinaryWriter, ByVal rpc As Boolean)
        Dim doneToken As Byte = If(rpc, CByte(&HFF), CByte(&HFD))
        Try
            Using command As SqliteCommand = database.CreateCommand()
                command.CommandText = Translate(sql)
                command.Parameters.AddRange(parameters.ToArray())
                Using reader As SqliteDataReader = command.ExecuteReader()
                    Dim count As Long = 0
                    Dim isSelect As Boolean = reader.FieldCount > 0
                    If isSelect Then
                        w.Write(CByte(&H81))
                        w.Write(CShort(reader.FieldCount))
                        ' Every column is described as nvarchar(4000) with one fixed collation,
                        ' and each value is sent as text whatever its SQLite type. SQL Server
                        ' sends each column's real type.
                        For i As Integer = 0 To reader.FieldCount - 1
                            w.Write(0)
                            w.Write(CShort(1))
                            w.Write(CByte(&HE7))
                            w.Write(CShort(8000))
                            w.Write(Collation)
                            BVarChar(w, reader.GetName(i))
                        Next
                        While reader.Read()
                            w.Write(CByte(&HD1))
                            For i As Integer = 0 To reader.FieldCount - 1
                                Dim value As Object = reader.GetValue(i)
                                If value Is DBNull.Value Then
                                    w.Write(&HFFFFUS)
                                Else
                                    Dim text As Byte() = Encoding.Unicode.GetBytes(AsText(value))
                                    w.Write(CUShort(text.Length))
                                    w.Write(text)
                                End If
                            Next
                            count += 1
                        End While
                    Else
                        reader.Close()
                        count = reader.RecordsAffected
                    End If
                    Done(w, doneToken, &H10, count, isSelect)
                End Using
            End Using
        Catch ex As Exception
            Dim text As New MemoryStream
            Dim t As New BinaryWriter(text)
            ' Every error goes out as number 50000, state 1 and severity 16 with the exception's
            ' text. SQL Server reports each error's own number and severity.
            t.Write(50000)
            t.Write(CByte(1))
            t.Write(CByte(16))
            t.Write(CShort(ex.Message.Length))
            t.Write(Encoding.Unicode.GetBytes(ex.Message))
            BVarChar(t, "")
            BVarChar(t, "")
            t.Write(1)
            w.Write(CByte(&HAA))
            w.Write(CShort(text.Length))
            w.Write(text.ToArray())
            Done(w, doneToken, 2, 0)
        End Try
        If rpc Then
            w.Write(CByte(&H79))
            w.Write(0)
            Done(w, &HFE, 0, 0)
        End If
    End Sub

    ''' <summary>The T-SQL the program uses, in SQLite's words.</summary>
    Friend Function Translate(ByVal sql As String) As String
        ' Only these two CONVERT styles and DELETE without FROM are rewritten, and a CONVERT whose
        ' argument holds a comma or parentheses is not matched; any other T-SQL reaches SQLite
        ' unchanged.
        sql = Regex.Replace(sql, "CONVERT\s*\(\s*varchar\s*\(\s*\d+\s*\)\s*,\s*([^,()]+?)\s*,\s*20\s*\)", "strftime('%Y-%m-%d %H:%M:%S', $1)", RegexOptions.IgnoreCase)
        sql = Regex.Replace(sql, "CONVERT\s*\(\s*varchar\s*\(\s*\d+\s*\)\s*,\s*([^,()]+?)\s*,\s*1\s*\)", "money_style1($1)", RegexOptions.IgnoreCase)
        Return Regex.Replace(sql, "^\s*delete\s+(?!from\b)", "delete from ", RegexOptions.IgnoreCase)
    End Function

    ''' <summary>CONVERT(varchar, x, 1): thousands separators and two decimals, as 1,234.50.</summary>
    <SqliteFunction(Name:="money_style1", Arguments:=1, FuncType:=FunctionType.Scalar)>
    Public Class MoneyStyle1
        Inherits SqliteFunction
        Public Overrides Function Invoke(ByVal args As Object()) As Object
            If args(0) Is Nothing OrElse args(0) Is DBNull.Value Then Return DBNull.Value
            Return Convert.ToDecimal(args(0), CultureInfo.InvariantCulture).ToString("#,##0.00", CultureInfo.InvariantCulture)
        End Function
    End Class

    Private Function AsText(ByVal value As Object) As String
        If TypeOf value Is Date Then Return CDate(value).ToString("yyyy-MM-dd HH:mm:ss", CultureInfo.InvariantCulture)
        Return Convert.ToString(value, CultureInfo.InvariantCulture)
    End Function

    ''' <summary>One parameter's TYPE_INFO and value, as SQLite takes it.</summary>
    Private Function ReadValue(ByVal r As BinaryReader) As Object
        Dim type As Byte = r.ReadByte()
        Select Case type
            Case &HE7, &HEF, &HA7, &HAF ' nvarchar, nchar, varchar, char
                Dim maxLength As UShort = r.ReadUInt16()
                r.ReadBytes(5)
                Dim data As Byte()
                If maxLength = &HFFFF Then ' PLP
                    If r.ReadUInt64() = &HFFFFFFFFFFFFFFFFUL Then Return DBNull.Value
                    Dim chunks As New MemoryStream
                    Dim chunk As Integer = r.ReadInt32()
                    While chunk > 0
                        chunks.Write(r.ReadBytes(chunk), 0, chunk)
                        chunk = r.ReadInt32()
                    End While
                    data = chunks.ToArray()
                Else
                    Dim length As UShort = r.ReadUInt16()
                    If length = &HFFFF Then Return DBNull.Value
                    data = r.ReadBytes(length)
                End If
                Return If(type = &HE7 Or type = &HEF, Encoding.Unicode.GetString(data), Encoding.Default.GetString(data))
            Case &H6A, &H6C ' decimal, numeric
                r.ReadByte()
                r.ReadByte()
                Dim scale As Byte = r.ReadByte()
                Dim length As Byte = r.ReadByte()
                If length = 0 Then Return DBNull.Value
                Dim positive As Boolean = r.ReadByte() = 1
                Dim magnitude(15) As Byte
                r.ReadBytes(length - 1).CopyTo(magnitude, 0)
                Return New Decimal(BitConverter.ToInt32(magnitude, 0), BitConverter.ToInt32(magnitude, 4), BitConverter.ToInt32(magnitude, 8), Not positive, scale)
            Case Else ' intn, bitn, floatn, moneyn, datetimen
                r.ReadByte()
                Dim length As Byte = r.ReadByte()
                If length = 0 Then Return DBNull.Value
                Dim data As Byte() = r.ReadBytes(length)
                Select Case type
                    Case &H6E
                        If length = 4 Then Return BitConverter.ToInt32(data, 0) / 10000D
                        Return ((CLng(BitConverter.ToInt32(data, 0)) << 32) Or BitConverter.ToUInt32(data, 4)) / 10000D
                    Case &H6F
                        Dim day As New Date(1900, 1, 1)
                        If length = 4 Then Return Stamp(day.AddDays(BitConverter.ToUInt16(data, 0)).AddMinutes(BitConverter.ToUInt16(data, 2)))
                        Return Stamp(day.AddDays(BitConverter.ToInt32(data, 0)).AddMilliseconds(Math.Round(BitConverter.ToUInt32(data, 4) * 10 / 3.0)))
                    Case &H6D
                        Return If(length = 4, CDbl(BitConverter.ToSingle(data, 0)), BitConverter.ToDouble(data, 0))
                    Case Else
                        Dim whole(7) As Byte
                        data.CopyTo(whole, 0)
                        Return BitConverter.ToInt64(whole, 0)
                End Select
        End Select
    End Function

    Private Function Stamp(ByVal value As Date) As String
        Return value.ToString("yyyy-MM-dd HH:mm:ss", CultureInfo.InvariantCulture)
    End Function

    Private Function LoginString(ByVal login As Byte(), ByVal at As Integer) As String
        Return Encoding.Unicode.GetString(login, BitConverter.ToUInt16(login, at), BitConverter.ToUInt16(login, at + 2) * 2)
    End Function

    Private Function Unicode(ByVal text As String) As Byte()
        Dim data As Byte() = Encoding.Unicode.GetBytes(text)
        Dim result(data.Length) As Byte
        result(0) = CByte(text.Length)
        data.CopyTo(result, 1)
        Return result
    End Function

    Private Sub BVarChar(ByVal w As BinaryWriter, ByVal text As String)
        w.Write(Unicode(text))
    End Sub

    Private Sub EnvChange(ByVal w As BinaryWriter, ByVal type As Byte, ByVal newValue As Byte(), ByVal oldValue As Byte())
        w.Write(CByte(&HE3))
        w.Write(CShort(1 + newValue.Length + oldValue.Length))
        w.Write(type)
        w.Write(newValue)
        w.Write(oldValue)
    End Sub

    ''' <summary>A DONE token; the client counts affected rows only when the command is not a SELECT (0xC1).</summary>
    Private Sub Done(ByVal w As BinaryWriter, ByVal token As Byte, ByVal status As Short, ByVal count As Long, Optional ByVal isSelect As Boolean = False)
        w.Write(token)
        w.Write(status)
        w.Write(If(isSelect, CShort(&HC1), CShort(0)))
        w.Write(count)
    End Sub

    Private Function BigEndian(ByVal value As Integer) As Byte()
        Return New Byte() {CByte(value >> 8), CByte(value And &HFF)}
    End Function

    ''' <summary>Reads the packets of one message; Nothing when the client has gone.</summary>
    Private Function ReadMessage(ByVal stream As Stream, ByRef type As Integer) As Byte()
        Dim message As New MemoryStream
        Dim header(7) As Byte
        Do
            If Not Fill(stream, header) Then Return Nothing
            type = header(0)
            Dim body((header(2) * 256 + header(3)) - 9) As Byte
            If Not Fill(stream, body) Then Return Nothing
            message.Write(body, 0, body.Length)
        Loop Until (header(1) And 1) = 1
        Return message.ToArray()
    End Function

    Private Function Fill(ByVal stream As Stream, ByVal buffer As Byte()) As Boolean
        Dim done As Integer = 0
        While done < buffer.Length
            Dim n As Integer = stream.Read(buffer, done, buffer.Length - done)
            If n = 0 Then Return False
            done += n
        End While
        Return True
    End Function

    ''' <summary>Sends a reply as tabular-result packets.</summary>
    Private Sub WriteMessage(ByVal stream As Stream, ByVal data As Byte())
        Dim offset As Integer = 0
        Dim packet As Byte = 1
        Do
            Dim size As Integer = Math.Min(PacketSize - 8, data.Length - offset)
            Dim last As Boolean = offset + size = data.Length
            Dim header As Byte() = {4, If(last, CByte(1), CByte(0)), CByte((size + 8) >> 8), CByte((size + 8) And &HFF), 0, 0, packet, 0}
            stream.Write(header, 0, 8)
            stream.Write(data, offset, size)
            offset += size
            packet = CByte((packet + 1) Mod 256)
        Loop Until offset = data.Length
        stream.Flush()
    End Sub
End Module
