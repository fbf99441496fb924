' SQL Server stand-in. SQL Server can't be had on these machines, so this small server listens on
' 127.0.0.1:1433 and speaks the part of TDS 7.4 that the program's System.Data.SqlClient uses:
' PRELOGIN without encryption, LOGIN7 (its sign-in blob is not checked: it stands in for Windows
' sign-in), SQL batches and RPC sp_executesql. The SQL runs on SQLite, one file <database>.db per
' database in the data folder that the first argument names; Master answers sys.databases from the
' files in that folder.
Imports System.Globalization
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Text
Imports System.Threading
Imports Microsoft.Data.Sqlite

Module Program
    Friend DataFolder As String

    Sub Main(args As String())
        DataFolder = Path.GetFullPath(If(args.Length > 0, args(0), "data"))
        Dim listener As New TcpListener(IPAddress.Loopback, 1433)
        listener.Start()
        Console.WriteLine("SQL Server stand-in on 127.0.0.1:1433, databases in " & DataFolder)
        Do
            Dim client = listener.AcceptTcpClient()
            Dim session As New Session(client)
            Dim worker As New Thread(AddressOf session.Run) With {.IsBackground = True}
            worker.Start()
        Loop
    End Sub
End Module

''' <summary>One client connection: its messages in, its token streams out.</summary>
Class Session
    Private Const PacketSize As Integer = 4096
    ' SQL_Latin1_General_CP1_CI_AS
    Private Shared ReadOnly Collation As Byte() = {9, 4, &HD0, 0, &H34}
    ' VERSION, ENCRYPTION (2: not supported), INSTOPT and MARS, the terminator, then their data.
    Private Shared ReadOnly PreLoginReply As Byte() = {0, 0, 21, 0, 6, 1, 0, 27, 0, 1, 2, 0, 28, 0, 1, 4, 0, 29, 0, 1, &HFF, 15, 0, 7, &HD0, 0, 0, 2, 0, 0}
    Private ReadOnly Client As TcpClient
    Private ReadOnly Net As NetworkStream
    Private Db As SqliteConnection

    Sub New(client As TcpClient)
        Me.Client = client
        Net = client.GetStream()
    End Sub

    Sub Run()
        Try
            Dim type As Byte
            Dim message = ReadMessage(type)
            While message IsNot Nothing
                Select Case type
                    Case &H12 : Send(New MemoryStream(PreLoginReply))
                    Case &H10 : If Not Login(message) Then Exit While
                    Case &H1 : Execute(SqlText(message), New List(Of KeyValuePair(Of String, Object)))
                    Case &H3 : Rpc(message)
                    Case &H6 : Send(Done(NewTokens(), &H20, 0, 0))
                End Select
                message = ReadMessage(type)
            End While
        Catch ex As IOException
        Catch ex As Exception
            Console.WriteLine(ex)
        Finally
            Db?.Dispose()
            Client.Close()
        End Try
    End Sub

    ' Joins the packets of one message; Nothing when the client has gone.
    Private Function ReadMessage(ByRef type As Byte) As Byte()
        Dim message As New MemoryStream
        Do
            Dim header(7) As Byte
            If Net.ReadAtLeast(header, 8, False) < 8 Then Return Nothing
            type = header(0)
            Dim body(header(2) * 256 + header(3) - 9) As Byte
            Net.ReadExactly(body, 0, body.Length)
            message.Write(body, 0, body.Length)
            If (header(1) And 1) = 1 Then Return message.ToArray()
        Loop
    End Function

    ' Sends a token stream as tabular-result packets of at most PacketSize bytes.
    Private Sub Send(tokens As MemoryStream)
        Dim data = tokens.ToArray()
        Dim pos = 0, id = 1
        Do
            Dim n = Math.Min(PacketSize - 8, data.Length - pos)
            Dim last = pos + n = data.Length
            Net.Write(New Byte() {4, If(last, 1, 0), (n + 8) >> 8, (n + 8) And 255, 0, 0, id And 255, 0}, 0, 8)
            Net.Write(data, pos, n)
            pos += n
            id += 1
        Loop While pos < data.Length
    End Sub

    Private Function Login(message As Byte()) As Boolean
        Dim name = Encoding.Unicode.GetString(message, BitConverter.ToUInt16(message, 68), BitConverter.ToUInt16(message, 70) * 2)
        Try
            Db = Open(name)
        Catch ex As FileNotFoundException
            ' As SQL Server does, a login to a database that doesn't exist is refused with 4060.
            SendError("Cannot open database """ & name & """ requested by the login. The login failed.", 4060, 11)
            Return False
        End Try
        Dim w = NewTokens()
        Token(w, &HE3, Sub(b)
                           b.Write(CByte(1))
                           BVarchar(b, name)
                           BVarchar(b, "master")
                       End Sub)
        Token(w, &HE3, Sub(b)
                           b.Write(New Byte() {7, 5})
                           b.Write(Collation)
                           b.Write(CByte(0))
                       End Sub)
        Token(w, &HAD, Sub(b)
                           b.Write(New Byte() {1, &H74, 0, 0, 4})
                           BVarchar(b, "SQL Server stand-in")
                           b.Write(New Byte() {15, 0, 7, &HD0})
                       End Sub)
        Send(Done(w, 0, 0, 0))
        Return True
    End Function

    Private Shared Function Open(name As String) As SqliteConnection
        ' Master is rebuilt in memory at each login to it. Its sys.databases has only name and
        ' database_id, numbered 1 for master and then by the order in which the .db files are
        ' found. SQL Server's sys.databases has many more columns and fixed ids.
        If name = "" OrElse name.Equals("master", StringComparison.OrdinalIgnoreCase) Then
            Dim master As New SqliteConnection("Data Source=:memory:")
            master.Open()
            Using cmd = master.CreateCommand()
                cmd.CommandText = "ATTACH ':memory:' AS sys; CREATE TABLE sys.databases (name nvarchar(128), database_id int)"
                cmd.ExecuteNonQuery()
                cmd.CommandText = "INSERT INTO sys.databases VALUES (@name, @id)"
                Dim names = {"master"}.Concat(Directory.GetFiles(DataFolder, "*.db").Select(AddressOf Path.GetFileNameWithoutExtension)).ToList()
                For i = 0 To names.Count - 1
                    cmd.Parameters.Clear()
                    cmd.Parameters.AddWithValue("@name", names(i))
                    cmd.Parameters.AddWithValue("@id", i + 1)
                    cmd.ExecuteNonQuery()
                Next
            End Using
            Return master
        End If
        Dim file = Directory.GetFiles(DataFolder, "*.db").FirstOrDefault(Function(f) Path.GetFileNameWithoutExtension(f).Equals(name, StringComparison.OrdinalIgnoreCase))
        If file Is Nothing Then Throw New FileNotFoundException(name)
        Dim connection As New SqliteConnection(New SqliteConnectionStringBuilder With {.DataSource = file, .Mode = SqliteOpenMode.ReadWrite}.ToString())
        connection.Open()
        Return connection
    End Function

    ' A SQL batch: ALL_HEADERS, then the text.
    Private Shared Function SqlText(message As Byte()) As String
        Dim headers = BitConverter.ToInt32(message, 0)
        Return Encoding.Unicode.GetString(message, headers, message.Length - headers)
    End Function

    ' RPC: ALL_HEADERS, the procedure (id 10, sp_executesql), option flags, then the parameters:
    ' the statement, the declarations, then the statement's own parameters.
    Private Sub Rpc(message As Byte())
        Dim p = BitConverter.ToInt32(message, 0)
        Dim nameLength = BitConverter.ToUInt16(message, p)
        ' The procedure name or id is skipped without being checked, and the first parameter is
        ' always run as the statement. So any RPC is treated as sp_executesql, while SQL Server
        ' runs the procedure that the RPC names.
        p += If(nameLength = &HFFFF, 4, 2 + nameLength * 2) + 2
        Dim values As New List(Of KeyValuePair(Of String, Object))
        Try
            While p < message.Length
                Dim name = Encoding.Unicode.GetString(message, p + 1, message(p) * 2)
                p += 2 + message(p) * 2
                values.Add(New KeyValuePair(Of String, Object)(name, ReadValue(message, p)))
            End While
        Catch ex As NotSupportedException
            SendError(ex.Message)
            Return
        End Try
        Execute(CStr(values(0).Value), values.Skip(2).ToList())
    End Sub

    ' Reads one parameter's TYPE_INFO and value, of the types the program sends; NULL gives Nothing.
    Private Shared Function ReadValue(message As Byte(), ByRef p As Integer) As Object
        Dim type = message(p)
        Dim length As Integer
        Select Case type
            Case &H26, &H68, &H6F ' INTN, BITN, DATETIMN
                length = message(p + 2)
                p += 3 + length
                If length = 0 Then Return Nothing
                If type = &H68 Then Return message(p - 1) <> 0
                If type = &H26 Then Return BitConverter.ToInt32(message, p - 4)
                Return New Date(1900, 1, 1).AddDays(BitConverter.ToInt32(message, p - 8)).AddMilliseconds(BitConverter.ToUInt32(message, p - 4) * 10.0 / 3)
            Case &HE7 ' NVARCHAR: maximum length, collation, length, text
                length = BitConverter.ToUInt16(message, p + 8)
                p += 10
                If length = &HFFFF Then Return Nothing
                p += length
                Return Encoding.Unicode.GetString(message, p - length, length)
            Case &H22 ' IMAGE: maximum length, length, data
                length = BitConverter.ToInt32(message, p + 5)
                p += 9
                If length = -1 Then Return Nothing
                p += length
                Return message.Skip(p - length).Take(length).ToArray()
        End Select
        Throw New NotSupportedException("TDS type " & type)
    End Function

    Private Sub Execute(sql As String, parameters As List(Of KeyValuePair(Of String, Object)))
        Dim w = NewTokens()
        Try
            Using cmd = Db.CreateCommand()
                cmd.CommandText = sql
                For Each parameter In parameters
                    cmd.Parameters.AddWithValue(parameter.Key, If(parameter.Value, DBNull.Value))
                Next
                Using reader = cmd.ExecuteReader()
                    If reader.FieldCount > 0 Then
                        ' Only the reader's first result set becomes rows, and one DONE closes the
                        ' whole batch. SQL Server sends a result and a DONE for each statement of
                        ' a batch.
                        Done(w, &H10, &HC1, WriteRows(w, reader))
                    Else
                        Done(w, &H10, &HC3, reader.RecordsAffected)
                    End If
                End Using
            End Using
        Catch ex As Exception
            SendError(ex.Message)
            Return
        End Try
        Send(w.BaseStream)
    End Sub

    ' ERROR, then DONE with its error bit, so SqlClient raises SqlException; a statement that fails
    ' gets the general number 50000.
    Private Sub SendError(message As String, Optional number As Integer = 50000, Optional severity As Byte = 16)
        Dim w = NewTokens()
        ErrorToken(w, number, severity, message)
        Send(Done(w, 2, 0, 0))
    End Sub

    ' COLMETADATA and the ROWs of a result; the column types follow the declared types.
    Private Shared Function WriteRows(w As BinaryWriter, reader As SqliteDataReader) As Long
        Dim kinds(reader.FieldCount - 1) As String
        w.Write(CByte(&H81))
        w.Write(CUShort(kinds.Length))
        For i = 0 To kinds.Length - 1
            kinds(i) = reader.GetDataTypeName(i).ToLowerInvariant().Split("("c)(0).Trim()
            w.Write(0)
            w.Write(CShort(1))
            Select Case kinds(i)
                Case "int", "integer", "bigint", "smallint", "tinyint" : kinds(i) = "int" : w.Write(New Byte() {&H26, 4})
                Case "bit" : w.Write(New Byte() {&H68, 1})
                Case "datetime" : w.Write(New Byte() {&H6F, 8})
                Case "image" : w.Write(CByte(&H22)) : w.Write(Integer.MaxValue) : w.Write(CByte(0))
                Case Else : kinds(i) = "nvarchar" : w.Write(CByte(&HE7)) : w.Write(CShort(8000)) : w.Write(Collation)
            End Select
            BVarchar(w, reader.GetName(i))
        Next
        Dim rows As Long = 0
        While reader.Read()
            w.Write(CByte(&HD1))
            For i = 0 To kinds.Length - 1
                Dim value = reader.GetValue(i)
                If IsDBNull(value) Then
                    If kinds(i) = "nvarchar" Then w.Write(CUShort(&HFFFF)) Else w.Write(CByte(0))
                    Continue For
                End If
                Select Case kinds(i)
                    Case "int" : w.Write(CByte(4)) : w.Write(CInt(value))
                    Case "bit" : w.Write(CByte(1)) : w.Write(CBool(value))
                    Case "datetime"
                        Dim d As Date = If(TypeOf value Is String, Date.Parse(value, CultureInfo.InvariantCulture), CDate(value))
                        w.Write(CByte(8))
                        w.Write((d.Date - New Date(1900, 1, 1)).Days)
                        w.Write(CInt(d.TimeOfDay.Ticks * 3 \ 100000))
                    Case "image"
                        Dim data = CType(value, Byte())
                        w.Write(CByte(16))
                        w.Write(New Byte(23) {})
                        w.Write(data.Length)
                        w.Write(data)
                    Case Else
                        Dim text = Convert.ToString(value, CultureInfo.InvariantCulture)
                        w.Write(CUShort(text.Length * 2))
                        w.Write(Encoding.Unicode.GetBytes(text))
                End Select
            Next
            rows += 1
        End While
        Return rows
    End Function

    Private Shared Function NewTokens() As BinaryWriter
        Return New BinaryWriter(New MemoryStream, Encoding.Unicode)
    End Function

    ' A token with a two-byte length before its body.
    Private Shared Sub Token(w As BinaryWriter, token As Byte, body As Action(Of BinaryWriter))
        Dim b = NewTokens()
        body(b)
        w.Write(token)
        w.Write(CUShort(b.BaseStream.Length))
        w.Write(CType(b.BaseStream, MemoryStream).ToArray())
    End Sub

    Private Shared Sub BVarchar(w As BinaryWriter, text As String)
        w.Write(CByte(text.Length))
        w.Write(Encoding.Unicode.GetBytes(text))
    End Sub

    Private Shared Sub ErrorToken(w As BinaryWriter, number As Integer, severity As Byte, message As String)
        Token(w, &HAA, Sub(b)
                           b.Write(number)
                           b.Write(CByte(1))
                           b.Write(severity)
                           b.Write(CUShort(message.Length))
                           b.Write(Encoding.Unicode.GetBytes(message))
                           BVarchar(b, "localhost")
                           BVarchar(b, "")
                           b.Write(1)
                       End Sub)
    End Sub

    ' DONE: status (0x10 count valid, 0x02 error, 0x20 attention acknowledged), command, row count.
    Private Shared Function Done(w As BinaryWriter, status As Short, command As Short, count As Long) As MemoryStream
        w.Write(CByte(&HFD))
        w.Write(status)
        w.Write(command)
        w.Write(count)
        Return w.BaseStream
    End Function
End Class
