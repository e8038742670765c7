' A stand-in for SQL Server, for where no SQL Server can be had. It speaks the part of SQL Server's
' TDS protocol (7.4) that System.Data.SqlClient uses here, on 127.0.0.1 port 1433, and runs each
' statement on SQLite. Each argument is a script that creates and fills the database named after its
' file (Northwind.sql makes Northwind); any other database name starts empty. Values go back as nvarchar.
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Text
Imports System.Threading
Imports Mono.Data.Sqlite

''' <summary>
''' Loads each script into its own in-memory SQLite database, then listens on a background thread
''' and serves each client on a thread of its own. Each client's messages are read, chosen among by
''' type and answered with a token stream built by Execute or by the login code, with each statement
''' run under a lock on its database.
''' </summary>
Public Module Server

    Private ReadOnly Databases As New Dictionary(Of String, SqliteConnection)(StringComparer.OrdinalIgnoreCase)

    Public Sub Main(ByVal args As String())
        Start(args)
        Thread.Sleep(Timeout.Infinite)
    End Sub

    ''' <summary>
    ''' Loads the scripts, then serves each connection on a thread of its own.
    ''' </summary>
    Public Sub Start(ByVal scripts As String())
        For Each script In scripts
            Using command As New SqliteCommand(File.ReadAllText(script), Database(Path.GetFileNameWithoutExtension(script)))
                command.ExecuteNonQuery()
            End Using
        Next
        Dim listener As New TcpListener(IPAddress.Loopback, 1433)
        listener.Start()
        Dim accepting As New Thread(
            Sub()
                Do
                    Dim client = listener.AcceptTcpClient()
                    Dim serving As New Thread(Sub() Serve(client))
                    serving.IsBackground = True
                    serving.Start()
                Loop
            End Sub)
        accepting.IsBackground = True
        accepting.Start()
    End Sub

    Private Function Database(ByVal name As String) As SqliteConnection
        SyncLock Databases
            If Not Databases.ContainsKey(name) Then
                ' A database name with no script gets a new empty database, where SQL Server fails
                ' a login to a database that does not exist.
                Databases(name) = New SqliteConnection("Data Source=:memory:")
                Databases(name).Open()
            End If
            Return Databases(name)
        End SyncLock
    End Function

    Private Sub Serve(ByVal client As TcpClient)
        Dim stream = client.GetStream()
        Dim db As SqliteConnection = Nothing
        Try
            Do
                Dim type As Byte
                Dim message = ReadMessage(stream, type)
                ' SQLBatch and RPC begin with the ALL_HEADERS block, its length first.
                Dim start = If(type = &H1 Or type = &H3, BitConverter.ToInt32(message, 0), 0)
                Select Case type
                    Case &H12 ' PRELOGIN: VERSION, ENCRYPTION (not supported), INSTOPT, THREADID, MARS
                        Send(stream, New Byte() {0, 0, 26, 0, 6, 1, 0, 32, 0, 1, 2, 0, 33, 0, 1, 3, 0, 34, 0, 0, 4, 0, 34, 0, 1, &HFF,
                                                 11, 0, 0, 0, 0, 0, 2, 0, 0})
                    Case &H10 ' LOGIN7
                        ' Only the database name is read from LOGIN7, and the user name and
                        ' password are ignored, where SQL Server checks them before answering.
                        db = Database(Encoding.Unicode.GetString(message, BitConverter.ToUInt16(message, 68), 2 * BitConverter.ToUInt16(message, 70)))
                        Dim answer = Tokens()
                        Token(answer, &HAD, Sub(w)
                                                w.Write(New Byte() {1, &H74, 0, 0, 4})
                                                BVarChar(w, "SqlServer stand-in")
                                                w.Write(New Byte() {11, 0, 0, 0})
                                            End Sub)
                        Token(answer, &HE3, Sub(w)
                                                w.Write(CByte(4))
                                                BVarChar(w, "4096")
                                                BVarChar(w, "4096")
                                            End Sub)
                        Token(answer, &HE3, Sub(w) w.Write(New Byte() {7, 5, 9, 4, &HD0, 0, &H34, 0}))
                        Done(answer, 0, 0)
                        Send(stream, answer)
                    Case &H1 ' SQLBatch
                        Send(stream, Execute(db, Encoding.Unicode.GetString(message, start, message.Length - start), New Dictionary(Of String, Object)))
                    Case &H3 ' RPC: sp_executesql with @stmt, @params, then each named value
                        Dim at = start + 6
                        Dim values As New List(Of KeyValuePair(Of String, Object))
                        While at < message.Length
                            Dim name = Encoding.Unicode.GetString(message, at + 1, 2 * message(at))
                            at += 1 + 2 * message(at) + 1 + 8
                            Dim length = BitConverter.ToUInt16(message, at)
                            at += 2
                            If length = &HFFFF Then
                                values.Add(New KeyValuePair(Of String, Object)(name, DBNull.Value))
                            Else
                                ' Each value is taken as text whatever type the client declared
                                ' and bound to SQLite by name, where SQL Server keeps the declared
                                ' type.
                                values.Add(New KeyValuePair(Of String, Object)(name, Encoding.Unicode.GetString(message, at, length)))
                                at += length
                            End If
                        End While
                        Send(stream, Execute(db, values(0).Value, values.Skip(2).ToDictionary(Function(p) p.Key, Function(p) p.Value)))
                End Select
            Loop
        Catch ex As IOException
            client.Close()
        End Try
    End Sub

    Private Function Execute(ByVal db As SqliteConnection, ByVal sql As String, ByVal parameters As Dictionary(Of String, Object)) As BinaryWriter
        Dim answer = Tokens()
        Try
            SyncLock db
                Using command As New SqliteCommand(sql, db)
                    For Each parameter In parameters
                        command.Parameters.AddWithValue(parameter.Key, parameter.Value)
                    Next
                    Using reader = command.ExecuteReader()
                        If reader.FieldCount = 0 Then
                            Done(answer, &H10, Math.Max(reader.RecordsAffected, 0))
                            Return answer
                        End If
                        Token(answer, &H81, Nothing)
                        answer.Write(CUShort(reader.FieldCount))
                        For i = 0 To reader.FieldCount - 1
                            answer.Write(New Byte() {0, 0, 0, 0, 1, 0, &HE7, &H40, &H1F, 9, 4, &HD0, 0, &H34})
                            BVarChar(answer, reader.GetName(i))
                        Next
                        Dim rows = 0
                        While reader.Read()
                            answer.Write(CByte(&HD1))
                            For i = 0 To reader.FieldCount - 1
                                If reader.IsDBNull(i) Then
                                    answer.Write(CUShort(&HFFFF))
                                Else
                                    Dim value = Encoding.Unicode.GetBytes(Convert.ToString(reader.GetValue(i), Globalization.CultureInfo.InvariantCulture))
                                    answer.Write(CUShort(value.Length))
                                    answer.Write(value)
                                End If
                            Next
                            rows += 1
                        End While
                        Done(answer, &H10, rows)
                    End Using
                End Using
            End SyncLock
        Catch ex As SqliteException
            answer = Tokens()
            Token(answer, &HAA, Sub(w)
                                    ' Every SQLite failure is reported with this one fixed number
                                    ' and severity, where SQL Server sends a number particular to
                                    ' each error.
                                    w.Write(50000)
                                    w.Write(New Byte() {1, 16})
                                    w.Write(CUShort(ex.Message.Length))
                                    w.Write(Encoding.Unicode.GetBytes(ex.Message))
                                    BVarChar(w, "localhost")
                                    BVarChar(w, "")
                                    w.Write(1)
                                End Sub)
            Done(answer, 2, 0)
        End Try
        Return answer
    End Function

    Private Function Tokens() As BinaryWriter
        Return New BinaryWriter(New MemoryStream)
    End Function

    ''' <summary>
    ''' Writes a token's type, and when build is given, the length of what it writes and then that.
    ''' </summary>
    Private Sub Token(ByVal answer As BinaryWriter, ByVal type As Byte, ByVal build As Action(Of BinaryWriter))
        answer.Write(type)
        If build IsNot Nothing Then
            Dim body = Tokens()
            build(body)
            answer.Write(CUShort(body.BaseStream.Length))
            answer.Write(CType(body.BaseStream, MemoryStream).ToArray())
        End If
    End Sub

    Private Sub Done(ByVal answer As BinaryWriter, ByVal status As UShort, ByVal count As Long)
        answer.Write(CByte(&HFD))
        answer.Write(status)
        answer.Write(CUShort(0))
        answer.Write(count)
    End Sub

    Private Sub BVarChar(ByVal w As BinaryWriter, ByVal text As String)
        w.Write(CByte(text.Length))
        w.Write(Encoding.Unicode.GetBytes(text))
    End Sub

    ''' <summary>
    ''' Reads one message, which may span packets, and gives its type.
    ''' </summary>
    Private Function ReadMessage(ByVal stream As Stream, ByRef type As Byte) As Byte()
        Dim message As New MemoryStream
        Dim header(7) As Byte
        Do
            ReadFully(stream, header)
            type = header(0)
            Dim body(header(2) * 256 + header(3) - 9) As Byte
            ReadFully(stream, body)
            message.Write(body, 0, body.Length)
        Loop Until (header(1) And 1) = 1
        Return message.ToArray()
    End Function

    Private Sub ReadFully(ByVal stream As Stream, ByVal buffer As Byte())
        Dim read = 0
        While read < buffer.Length
            Dim count = stream.Read(buffer, read, buffer.Length - read)
            If count = 0 Then Throw New EndOfStreamException()
            read += count
        End While
    End Sub

    Private Sub Send(ByVal stream As Stream, ByVal answer As BinaryWriter)
        Send(stream, CType(answer.BaseStream, MemoryStream).ToArray())
    End Sub

    ''' <summary>
    ''' Sends a message as packets of at most 4096 bytes, the last one marked.
    ''' </summary>
    Private Sub Send(ByVal stream As Stream, ByVal data As Byte())
        Dim offset = 0
        Do
            Dim size = Math.Min(4088, data.Length - offset)
            Dim last = offset + size = data.Length
            stream.Write(New Byte() {4, If(last, 1, 0), (size + 8) >> 8, (size + 8) And &HFF, 0, 0, 1, 0}, 0, 8)
            stream.Write(data, offset, size)
            offset += size
        Loop While offset < data.Length
    End Sub

End Module
