' A stand-in for Microsoft SQL Server, not SQL Server itself: quatezo's tests and tries talk to it.
' It speaks the part of TDS 7.4 that Mono's SqlClient uses for quatezo (PRELOGIN, LOGIN7, SQL batches
' and sp_executesql with nvarchar and int parameters) and runs each statement for real on SQLite.
' Arguments: [port, 1433 as in src/App.config] [database file, Bank.db; made from Bank.sql when missing]
Module SqlServer
    Dim database As String

    Sub Main(args As String())
        Dim fileName = If(args.Length > 1, args(1), "Bank.db")
        database = "Data Source=" & fileName
        If Not File.Exists(fileName) Then
            Using db As New SqliteConnection(database)
                db.Open()
                Call New SqliteCommand(File.ReadAllText(AppDomain.CurrentDomain.BaseDirectory & "Bank.sql"), db).ExecuteNonQuery()
            End Using
        End If
        Dim listener As New TcpListener(IPAddress.Loopback, If(args.Length > 0, CInt(args(0)), 1433))
        listener.Start()
        Do
            Dim client = listener.AcceptTcpClient()
            Call New Thread(Sub() Serve(client)).Start()
        Loop
    End Sub

    Sub Serve(client As TcpClient)
        Try
            Using stream = client.GetStream(), db As New SqliteConnection(database)
                db.Open()
                Dim r As New BinaryReader(stream)
                Do
                    Dim message As New MemoryStream, header As Byte()
                    Do ' packets up to the one marked end of message
                        header = r.ReadBytes(8)
                        If header.Length < 8 Then Return
                        Dim body = r.ReadBytes(header(2) * 256 + header(3) - 8)
                        message.Write(body, 0, body.Length)
                    Loop Until (header(1) And 1) = 1
                    message.Position = 0
                    Dim m As New BinaryReader(message, Encoding.Unicode), reply As New MemoryStream
                    Dim w As New BinaryWriter(reply, Encoding.Unicode)
                    Select Case header(0)
                        Case &H12 ' PRELOGIN: version 11.0, encryption not supported
                            w.Write(New Byte() {0, 0, 11, 0, 6, 1, 0, 17, 0, 1, &HFF, 11, 0, 0, 0, 0, 0, 2})
                        Case &H10 ' LOGIN7, any login: collation SQL_Latin1_General_CP1_CI_AS, LOGINACK for TDS 7.4
                            w.Write(New Byte() {&HE3, 8, 0, 7, 5, 9, 4, &HD0, 0, &H34, 0, &HAD, 10, 0, 1, &H74, 0, 0, 4, 0, 11, 0, 0, 0})
                            Done(w, 0)
                        Case 1 ' SQL batch: ALL_HEADERS, then the text
                            m.ReadBytes(m.ReadInt32() - 4)
                            Execute(New SqliteCommand(New String(m.ReadChars((message.Length - message.Position) \ 2)), db), w)
                        Case 3 ' RPC: ALL_HEADERS, procedure id of sp_executesql, flags, then statement, declarations, parameters
                            m.ReadBytes(m.ReadInt32() + 2)
                            Dim cmd As SqliteCommand = Nothing
                            While message.Position < message.Length
                                Dim name = New String(m.ReadChars(m.ReadByte())), value As Object = DBNull.Value
                                m.ReadByte() ' status
                                If m.ReadByte() = &HE7 Then ' NVARCHAR: max length, collation, length, text
                                    m.ReadBytes(7)
                                    Dim length = m.ReadUInt16()
                                    If length < &HFFFF Then value = Encoding.Unicode.GetString(m.ReadBytes(length))
                                Else ' INTN: size (4 or 8), length, value
                                    Dim size = m.ReadByte()
                                    If m.ReadByte() > 0 Then value = If(size = 4, m.ReadInt32(), m.ReadInt64())
                                End If
                                If cmd Is Nothing Then
                                    cmd = New SqliteCommand(value, db)
                                ElseIf name <> "" Then
                                    cmd.Parameters.AddWithValue(name, value)
                                End If
                            End While
                            Execute(cmd, w)
                    End Select
                    Dim data = reply.ToArray()
                    For at = 0 To data.Length - 1 Step 4000 ' tabular result packets
                        Dim n = Math.Min(4000, data.Length - at)
                        stream.Write(New Byte() {4, If(at + n = data.Length, 1, 0), (n + 8) >> 8, (n + 8) And 255, 0, 0, 1, 0}, 0, 8)
                        stream.Write(data, at, n)
                    Next
                Loop
            End Using
        Catch ex As Exception
            Console.Error.WriteLine(ex.Message)
        End Try
    End Sub

    ' Writes what SQLite returned: a result set of whole numbers (INTN) and text (NVARCHAR), or the rows changed.
    Sub Execute(cmd As SqliteCommand, w As BinaryWriter)
        Using reader = cmd.ExecuteReader()
            Dim count = reader.RecordsAffected, whole(reader.FieldCount) As Boolean
            If reader.FieldCount > 0 Then
                count = 0
                w.Write(CByte(&H81))
                w.Write(CShort(reader.FieldCount))
                For i = 0 To reader.FieldCount - 1
                    whole(i) = Type.GetTypeCode(reader.GetFieldType(i)) >= TypeCode.SByte AndAlso Type.GetTypeCode(reader.GetFieldType(i)) <= TypeCode.UInt64
                    w.Write(If(whole(i), New Byte() {0, 0, 0, 0, 1, 0, &H26, 8}, New Byte() {0, 0, 0, 0, 1, 0, &HE7, &H40, &H1F, 9, 4, &HD0, 0, &H34}))
                    w.Write(CByte(reader.GetName(i).Length))
                    w.Write(reader.GetName(i).ToCharArray())
                Next
            End If
            While reader.Read()
                count += 1
                w.Write(CByte(&HD1))
                For i = 0 To reader.FieldCount - 1
                    If reader.IsDBNull(i) Then
                        w.Write(If(whole(i), New Byte() {0}, New Byte() {&HFF, &HFF}))
                    ElseIf whole(i) Then
                        w.Write(CByte(8))
                        w.Write(Convert.ToInt64(reader(i)))
                    Else
                        w.Write(CShort(reader(i).ToString().Length * 2))
                        w.Write(reader(i).ToString().ToCharArray())
                    End If
                Next
            End While
            Done(w, count)
        End Using
    End Sub

    Sub Done(w As BinaryWriter, count As Long)
        w.Write(New Byte() {&HFD, &H10, 0, 0, 0}) ' DONE with a row count
        w.Write(count)
    End Sub
End Module
