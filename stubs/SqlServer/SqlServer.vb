' Stand-in for SQL Server (none can be had here): a TDS 7.4 listener on 127.0.0.1 that speaks as much
' of the protocol as System.Data.SqlClient uses for the programs' calls, and hands each SQL text, as it
' is, to SQLite. Each database is the file <data folder>/<database>.db; one login is accepted.
' Usage: mono SqlServer.exe <data folder> <login> <password> [port, 1433 when none]
Imports System.Globalization
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Text
Imports Mono.Data.Sqlite

Module SqlServer
    Private dataFolder As String
    Private loginName As String
    Private loginPassword As String

    Sub Main(ByVal args As String())
        dataFolder = args(0)
        loginName = args(1)
        loginPassword = args(2)
        Dim port As Integer = If(args.Length > 3, CInt(args(3)), 1433)
        Dim listener As New TcpListener(IPAddress.Loopback, port)
        listener.Start()
        Console.WriteLine("SQL Server stand-in on 127.0.0.1:" & port & ", databases in " & dataFolder)
        Do
            Dim session As New Session(listener.AcceptTcpClient())
            Dim thread As New Threading.Thread(AddressOf session.Run) With {.IsBackground = True}
            thread.Start()
        Loop
    End Sub

    ' The database file for a name, matched without regard to case as SQL Server does; Nothing if none.
    Private Function FindDatabase(ByVal name As String) As String
        Return Directory.GetFiles(dataFolder, "*.db").FirstOrDefault(
            Function(f) String.Equals(Path.GetFileNameWithoutExtension(f), name, StringComparison.OrdinalIgnoreCase))
    End Function

    ' One client connection: PRELOGIN, LOGIN7, then SQL batches and sp_executesql calls.
    Private Class Session
        Private Const DONE_MORE As UShort = &H1
        Private Const DONE_ERROR As UShort = &H2
        Private Const DONE_COUNT As UShort = &H10

        ' VERSION, ENCRYPTION (2: not supported, so nothing is encrypted), INSTOPT and MARS, with their data.
        Private Shared ReadOnly PreLogin As Byte() = {0, 0, 21, 0, 6, 1, 0, 27, 0, 1, 2, 0, 28, 0, 1, 4, 0, 29, 0, 1, &HFF,
                                                      16, 0, 0, 0, 0, 0, 2, 0, 0}
        ' Latin1_General, case-insensitive: the collation of every column.
        Private Shared ReadOnly Collation As Byte() = {9, 4, &HD0, 0, &H34}

        Private ReadOnly client As TcpClient
        Private ReadOnly stream As NetworkStream
        Private packetSize As Integer = 4096
        Private db As SqliteConnection

        Public Sub New(ByVal client As TcpClient)
            Me.client = client
            stream = client.GetStream()
        End Sub

        Public Sub Run()
            Try
                Do
                    Dim type As Byte
                    Dim message As Byte() = ReadMessage(type)
                    If message Is Nothing Then Exit Do
                    Select Case type
                        Case &H12
                            Send(PreLogin)
                        Case &H10
                            If Not LogIn(message) Then Exit Do
                        Case &H1
                            Dim r As BinaryReader = SkipHeaders(message)
                            Execute(Encoding.Unicode.GetString(r.ReadBytes(message.Length)), {}, False)
                        Case &H3
                            CallProcedure(message)
                        Case Else
                            ' Any other request type ends the session, including the
                            ' transaction-manager requests that SqlConnection.BeginTransaction
                            ' sends, which SQL Server serves.
                            Exit Do
                    End Select
                Loop
            Catch ex As Exception
                Console.WriteLine("connection ended: " & ex.Message)
            Finally
                If db IsNot Nothing Then db.Dispose()
                client.Close()
            End Try
        End Sub

        ' One message: its packets joined up to the one marked end of message; Nothing when the client left.
        Private Function ReadMessage(ByRef type As Byte) As Byte()
            Dim message As New MemoryStream
            Dim header(7) As Byte
            Do
                If Not ReadFully(header) Then Return Nothing
                type = header(0)
                Dim body((CInt(header(2)) << 8 Or header(3)) - 9) As Byte
                If Not ReadFully(body) Then Return Nothing
                message.Write(body, 0, body.Length)
                If (header(1) And 1) = 1 Then Return message.ToArray()
            Loop
        End Function

        Private Function ReadFully(ByVal buffer As Byte()) As Boolean
            Dim done As Integer = 0
            While done < buffer.Length
                Dim n As Integer = stream.Read(buffer, done, buffer.Length - done)
                If n = 0 Then Return False
                done += n
            End While
            Return True
        End Function

        ' A tabular result, split into packets of the negotiated size.
        Private Sub Send(ByVal data As Byte())
            Dim offset As Integer = 0
            Dim id As Integer = 1
            Do
                Dim n As Integer = Math.Min(packetSize - 8, data.Length - offset)
                Dim last As Boolean = offset + n = data.Length
                Dim packet(n + 7) As Byte
                packet(0) = 4
                packet(1) = If(last, 1, 0)
                packet(2) = CByte((n + 8) >> 8)
                packet(3) = CByte((n + 8) And 255)
                packet(6) = CByte(id And 255)
                Array.Copy(data, offset, packet, 8, n)
                stream.Write(packet, 0, packet.Length)
                offset += n
                id += 1
            Loop Until offset = data.Length
        End Sub

        ' LOGIN7: the login and its password (the protocol's scrambling undone), then the database.
        Private Function LogIn(ByVal m As Byte()) As Boolean
            Dim user As String = LoginText(m, 40, False)
            Dim database As String = LoginText(m, 68, False)
            ' A login that names no database finds no file here and fails with error 4060, where
            ' SQL Server would open the login's default database.
            Dim file As String = FindDatabase(database)
            Dim w As New BinaryWriter(New MemoryStream)
            ' Only the login and password given on the command line are accepted; this stub has no
            ' other logins.
            If user <> loginName OrElse LoginText(m, 44, True) <> loginPassword Then
                WriteError(w, 18456, 14, "Login failed for user '" & user & "'.")
            ElseIf file Is Nothing Then
                WriteError(w, 4060, 11, "Cannot open database """ & database & """ requested by the login. The login failed.")
            Else
                db = New SqliteConnection("Data Source=" & file)
                db.Open()
                WriteEnvChange(w, 1, BVarChar(database), BVarChar("master"))
                WriteEnvChange(w, 7, New Byte() {5}.Concat(Collation).ToArray(), {0})
                WriteEnvChange(w, 4, BVarChar(BitConverter.ToInt32(m, 8).ToString()), BVarChar(packetSize.ToString()))
                WriteToken(w, &HAD, New Byte() {1, &H74, 0, 0, 4}.Concat(BVarChar("SQL Server stand-in")).Concat(New Byte() {16, 0, 0, 0}).ToArray())
            End If
            WriteDone(w, &HFD, If(db Is Nothing, DONE_ERROR, 0US), 0)
            Send(CType(w.BaseStream, MemoryStream).ToArray())
            packetSize = BitConverter.ToInt32(m, 8)
            Return db IsNot Nothing
        End Function

        Private Shared Function LoginText(ByVal m As Byte(), ByVal at As Integer, ByVal scrambled As Boolean) As String
            Dim bytes(BitConverter.ToUInt16(m, at + 2) * 2 - 1) As Byte
            Array.Copy(m, BitConverter.ToUInt16(m, at), bytes, 0, bytes.Length)
            If scrambled Then
                For i As Integer = 0 To bytes.Length - 1
                    Dim b As Integer = bytes(i) Xor &HA5
                    bytes(i) = CByte(((b And &HF) << 4) Or (b >> 4))
                Next
            End If
            Return Encoding.Unicode.GetString(bytes)
        End Function

        ' A reader past ALL_HEADERS, which starts every batch and RPC request.
        Private Shared Function SkipHeaders(ByVal m As Byte()) As BinaryReader
            Dim r As New BinaryReader(New MemoryStream(m))
            r.ReadBytes(CInt(r.ReadUInt32()) - 4)
            Return r
        End Function

        ' An RPC request: SqlClient sends its parameterized commands as sp_executesql, whose parameters
        ' are the statement, the parameters' declarations and then the values, bound here by name.
        Private Sub CallProcedure(ByVal m As Byte())
            Dim r As BinaryReader = SkipHeaders(m)
            Dim nameLength As UShort = r.ReadUInt16()
            r.ReadBytes(If(nameLength = &HFFFF, 2, nameLength * 2))
            r.ReadUInt16()
            Dim values As New List(Of KeyValuePair(Of String, Object))
            While r.BaseStream.Position < m.Length
                Dim name As String = Encoding.Unicode.GetString(r.ReadBytes(r.ReadByte() * 2))
                r.ReadByte()
                values.Add(New KeyValuePair(Of String, Object)(name, ReadNVarChar(r)))
            End While
            Execute(CStr(values(0).Value), values.Skip(2), True)
        End Sub

        ' An nvarchar value: a length and up to 4000 characters, or chunks when it is nvarchar(max).
        Private Shared Function ReadNVarChar(ByVal r As BinaryReader) As Object
            Dim type As Byte = r.ReadByte()
            ' Only nvarchar parameters are read. Any other type throws, and Run handles that by
            ' closing the connection, so an Integer or DateTime parameter from SqlClient ends the
            ' session where SQL Server would accept it.
            If type <> &HE7 Then Throw New NotSupportedException("parameter type " & type)
            Dim maxLength As UShort = r.ReadUInt16()
            r.ReadBytes(5)
            If maxLength <> &HFFFF Then
                Dim length As UShort = r.ReadUInt16()
                If length = &HFFFF Then Return DBNull.Value
                Return Encoding.Unicode.GetString(r.ReadBytes(length))
            End If
            If r.ReadUInt64() = ULong.MaxValue Then Return DBNull.Value
            Dim text As New MemoryStream
            Do
                Dim chunk As Integer = CInt(r.ReadUInt32())
                If chunk = 0 Then Exit Do
                text.Write(r.ReadBytes(chunk), 0, chunk)
            Loop
            Return Encoding.Unicode.GetString(text.ToArray())
        End Function

        ' Runs the SQL on SQLite: each result set as nvarchar(max) columns and rows, then the rows affected;
        ' an error as an ERROR token, so that the client throws.
        Private Sub Execute(ByVal sqlText As String, ByVal values As IEnumerable(Of KeyValuePair(Of String, Object)), ByVal rpc As Boolean)
            Dim w As New BinaryWriter(New MemoryStream)
            Dim doneToken As Byte = If(rpc, &HFF, &HFD)
            Dim status As UShort = 0
            Try
                ' The text is not translated, so T-SQL that SQLite lacks, such as TOP or
                ' GETDATE(), comes back as an error instead of running.
                Using cmd As New SqliteCommand(sqlText, db)
                    For Each value As KeyValuePair(Of String, Object) In values
                        cmd.Parameters.AddWithValue(value.Key, value.Value)
                    Next
                    Using reader As SqliteDataReader = cmd.ExecuteReader()
                        Do
                            If reader.FieldCount > 0 Then
                                WriteColumns(w, reader)
                                Dim count As Long = 0
                                While reader.Read()
                                    WriteRow(w, reader)
                                    count += 1
                                End While
                                WriteDone(w, doneToken, DONE_MORE Or DONE_COUNT, count)
                            End If
                        Loop While reader.NextResult()
                        If reader.RecordsAffected >= 0 Then WriteDone(w, doneToken, DONE_MORE Or DONE_COUNT, reader.RecordsAffected)
                    End Using
                End Using
            Catch ex As Exception
                w.BaseStream.SetLength(0)
                ' Every failure gets number 50000 and severity 16 with SQLite's message, so code
                ' that checks SqlException.Number for SQL Server's own error numbers never finds a
                ' match.
                WriteError(w, 50000, 16, ex.Message)
                status = DONE_ERROR
            End Try
            If rpc Then
                w.Write(CByte(&H79))
                w.Write(0)
                WriteDone(w, &HFE, status, 0)
            Else
                WriteDone(w, &HFD, status, 0)
            End If
            Send(CType(w.BaseStream, MemoryStream).ToArray())
        End Sub

        Private Shared Sub WriteColumns(ByVal w As BinaryWriter, ByVal reader As SqliteDataReader)
            w.Write(CByte(&H81))
            w.Write(CUShort(reader.FieldCount))
            For i As Integer = 0 To reader.FieldCount - 1
                w.Write(0UI)
                w.Write(1US)
                ' Every column is declared nvarchar(max) whatever the SQLite value, so a filled
                ' DataTable gets only String columns, with numbers as invariant-culture text,
                ' where SQL Server sends the columns' own types.
                w.Write(CByte(&HE7))
                w.Write(UShort.MaxValue)
                w.Write(Collation)
                w.Write(BVarChar(reader.GetName(i)))
            Next
        End Sub

        Private Shared Sub WriteRow(ByVal w As BinaryWriter, ByVal reader As SqliteDataReader)
            w.Write(CByte(&HD1))
            For i As Integer = 0 To reader.FieldCount - 1
                If reader.IsDBNull(i) Then
                    w.Write(ULong.MaxValue)
                    Continue For
                End If
                Dim bytes As Byte() = Encoding.Unicode.GetBytes(Convert.ToString(reader.GetValue(i), CultureInfo.InvariantCulture))
                w.Write(CULng(bytes.Length))
                If bytes.Length > 0 Then
                    w.Write(bytes.Length)
                    w.Write(bytes)
                End If
                w.Write(0)
            Next
        End Sub

        Private Shared Sub WriteError(ByVal w As BinaryWriter, ByVal number As Integer, ByVal severity As Byte, ByVal text As String)
            Dim body As New BinaryWriter(New MemoryStream)
            body.Write(number)
            body.Write(CByte(1))
            body.Write(severity)
            body.Write(CUShort(text.Length))
            body.Write(Encoding.Unicode.GetBytes(text))
            body.Write(BVarChar("127.0.0.1"))
            body.Write(CByte(0))
            body.Write(1)
            WriteToken(w, &HAA, CType(body.BaseStream, MemoryStream).ToArray())
        End Sub

        Private Shared Sub WriteEnvChange(ByVal w As BinaryWriter, ByVal type As Byte, ByVal newValue As Byte(), ByVal oldValue As Byte())
            WriteToken(w, &HE3, {type}.Concat(newValue).Concat(oldValue).ToArray())
        End Sub

        Private Shared Sub WriteToken(ByVal w As BinaryWriter, ByVal token As Byte, ByVal body As Byte())
            w.Write(token)
            w.Write(CUShort(body.Length))
            w.Write(body)
        End Sub

        Private Shared Sub WriteDone(ByVal w As BinaryWriter, ByVal token As Byte, ByVal status As UShort, ByVal count As Long)
            w.Write(token)
            w.Write(status)
            w.Write(0US)
            w.Write(CULng(count))
        End Sub

        Private Shared Function BVarChar(ByVal text As String) As Byte()
            Return {CByte(text.Length)}.Concat(Encoding.Unicode.GetBytes(text)).ToArray()
        End Function
    End Class
End Module
