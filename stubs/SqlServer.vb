' A stand-in for Microsoft SQL Server, not SQL Server itself: the site's pages need one and none can be
' had on these machines. It listens on 127.0.0.1, speaks enough TDS 7.4 for System.Data.SqlClient
' (pre-login without encryption, login, SQL batches, sp_executesql calls) and hands each statement to
' SQLite, one file per database name in the data folder, made on first use from the schema file of
' that name in the schema folder. "dbo." before a table name is dropped; no other T-SQL is translated.
' Usage: SqlServer [port (1433)] [data folder] [schema folder]
Module SqlServer
    Dim DataFolder As String
    Dim SchemaFolder As String
    ReadOnly Collation As Byte() = {&H9, &H4, &HD0, &H0, &H34}

    Sub Main(ByVal Args As String())
        Dim Port As Integer = If(Args.Length > 0, CInt(Args(0)), 1433)
        DataFolder = If(Args.Length > 1, Args(1), "data")
        SchemaFolder = If(Args.Length > 2, Args(2), ".")
        Directory.CreateDirectory(DataFolder)
        Dim Listener As New TcpListener(IPAddress.Loopback, Port)
        Listener.Start()
        Console.WriteLine("SQL Server stand-in on 127.0.0.1:" & Port & ", data in " & DataFolder)
        Do
            Dim Client As TcpClient = Listener.AcceptTcpClient()
            Dim Worker As New Threading.Thread(Sub() Serve(Client))
            Worker.IsBackground = True
            Worker.Start()
        Loop
    End Sub

    Sub Serve(ByVal Client As TcpClient)
        Dim Db As SqliteConnection = Nothing
        Try
            Using Client
                Dim Stream As NetworkStream = Client.GetStream()
                Do
                    Dim Type As Byte
                    Dim Msg As Byte() = ReadMessage(Stream, Type)
                    If Msg Is Nothing Then Exit Do
                    Select Case Type
                        Case &H12
                            Send(Stream, PreLoginAnswer())
                        Case &H10
                            ' Only the database name is read from the login record. The user name
                            ' and password are never checked, whereas SQL Server rejects a login
                            ' it cannot authenticate.
                            Dim Name As String = Encoding.Unicode.GetString(Msg, BitConverter.ToUInt16(Msg, 68), BitConverter.ToUInt16(Msg, 70) * 2)
                            ' An empty name always means master here; SQL Server would use the
                            ' login's default database.
                            If Name = "" Then Name = "master"
                            ' Open makes a new file for any name, so a misspelt database name
                            ' still logs in; SQL Server refuses a database that does not exist.
                            Db = Open(Name)
                            Send(Stream, LoginAnswer(Name))
                        Case &H1
                            Dim Skip As Integer = BitConverter.ToInt32(Msg, 0)
                            Send(Stream, Run(Db, Encoding.Unicode.GetString(Msg, Skip, Msg.Length - Skip), New List(Of KeyValuePair(Of String, Object)), False))
                        Case &H3
                            Send(Stream, RunRpc(Db, Msg))
                        Case Else
                            ' Attention (cancel) and transaction-manager requests also land here
                            ' and get an error, whereas SQL Server carries them out.
                            Send(Stream, Failure("Request type " & Type & " is not supported by the SQL Server stand-in."))
                    End Select
                Loop
            End Using
        Catch Ex As Exception
        Finally
            If Db IsNot Nothing Then Db.Dispose()
        End Try
    End Sub

    ' One whole message: the bodies of its packets up to the one marked last (status bit 0x01).
    Function ReadMessage(ByVal Stream As NetworkStream, ByRef Type As Byte) As Byte()
        Dim Body As New MemoryStream
        Dim Header(7) As Byte
        Do
            If Not ReadFully(Stream, Header, 8) Then Return Nothing
            Type = Header(0)
            Dim Data((Header(2) * 256 + Header(3)) - 9) As Byte
            If Not ReadFully(Stream, Data, Data.Length) Then Return Nothing
            Body.Write(Data, 0, Data.Length)
        Loop Until (Header(1) And 1) = 1
        Return Body.ToArray()
    End Function

    Function ReadFully(ByVal Stream As NetworkStream, ByVal Buffer As Byte(), ByVal Count As Integer) As Boolean
        Dim Done As Integer = 0
        While Done < Count
            Dim N As Integer = Stream.Read(Buffer, Done, Count - Done)
            If N = 0 Then Return False
            Done += N
        End While
        Return True
    End Function

    ' Sends a tabular result (type 0x04) in packets of at most 4096 bytes, the size the login sets.
    Sub Send(ByVal Stream As NetworkStream, ByVal Body As Byte())
        Dim Offset As Integer = 0
        Dim Id As Byte = 1
        Do
            Dim Size As Integer = Math.Min(4088, Body.Length - Offset)
            Dim Last As Boolean = Offset + Size = Body.Length
            Dim Packet(Size + 7) As Byte
            Packet(0) = 4
            Packet(1) = If(Last, CByte(1), CByte(0))
            Packet(2) = CByte((Size + 8) >> 8)
            Packet(3) = CByte((Size + 8) And &HFF)
            Packet(6) = Id
            Array.Copy(Body, Offset, Packet, 8, Size)
            Stream.Write(Packet, 0, Packet.Length)
            Offset += Size
            Id = CByte((Id + 1) And &HFF)
            If Last Then Exit Do
        Loop
    End Sub

    Function PreLoginAnswer() As Byte()
        ' Options VERSION, ENCRYPTION (0x02: not supported), INSTOPT, MARS: token, offset and length big-endian.
        Return New Byte() {0, 0, 21, 0, 6, 1, 0, 27, 0, 1, 2, 0, 28, 0, 1, 4, 0, 29, 0, 1, &HFF,
                           15, 0, 7, &HD0, 0, 0, 2, 0, 0}
    End Function

    Function LoginAnswer(ByVal Name As String) As Byte()
        Dim W As New BinaryWriter(New MemoryStream)
        Token(W, &HE3, Sub(T)
                             T.Write(CByte(1))
                             BVarChar(T, Name)
                             BVarChar(T, "master")
                         End Sub)
        Token(W, &HE3, Sub(T)
                             T.Write(CByte(7))
                             T.Write(CByte(5))
                             T.Write(Collation)
                             T.Write(CByte(0))
                         End Sub)
        Token(W, &HE3, Sub(T)
                             T.Write(CByte(4))
                             BVarChar(T, "4096")
                             BVarChar(T, "4096")
                         End Sub)
        Token(W, &HAD, Sub(T)
                             T.Write(CByte(1))
                             T.Write(New Byte() {&H74, 0, 0, 4})
                             BVarChar(T, "SQL Server stand-in")
                             T.Write(New Byte() {15, 0, 7, &HD0})
                         End Sub)
        Done(W, &HFD, 0, 0, 0)
        Return Bytes(W)
    End Function

    ' An RPC call: sp_executesql (procedure id 10) with the statement, the declarations and the named values.
    Function RunRpc(ByVal Db As SqliteConnection, ByVal Msg As Byte()) As Byte()
        Dim Pos As Integer = BitConverter.ToInt32(Msg, 0)
        Dim NameLength As Integer = BitConverter.ToUInt16(Msg, Pos)
        Dim Proc As String
        If NameLength = &HFFFF Then
            Proc = BitConverter.ToUInt16(Msg, Pos + 2).ToString()
            Pos += 4
        Else
            Proc = Encoding.Unicode.GetString(Msg, Pos + 2, NameLength * 2)
            Pos += 2 + NameLength * 2
        End If
        Pos += 2
        Dim Values As New List(Of KeyValuePair(Of String, Object))
        Try
            While Pos < Msg.Length
                Dim Name As String = Encoding.Unicode.GetString(Msg, Pos + 1, Msg(Pos) * 2)
                Pos += 2 + Msg(Pos) * 2
                Values.Add(New KeyValuePair(Of String, Object)(Name, ReadValue(Msg, Pos)))
            End While
        Catch Ex As NotSupportedException
            Return Failure(Ex.Message)
        End Try
        If (Proc <> "10" And Not Proc.Equals("sp_executesql", StringComparison.OrdinalIgnoreCase)) Or Values.Count = 0 Then
            Return Failure("Only sp_executesql is supported by the SQL Server stand-in.")
        End If
        ' The declarations in the second value are skipped, so each value reaches SQLite as
        ' decoded, with no conversion to its declared type as sp_executesql makes.
        Return Run(Db, CStr(Values(0).Value), Values.Skip(2).ToList(), True)
    End Function

    ' One parameter value after its name and status: TYPE_INFO, then the value.
    Function ReadValue(ByVal Msg As Byte(), ByRef Pos As Integer) As Object
        Dim Type As Byte = Msg(Pos)
        Select Case Type
            Case &H26, &H68, &H6D
                Dim Length As Integer = Msg(Pos + 2)
                Pos += 3 + Length
                If Length = 0 Then Return DBNull.Value
                If Type = &H6D Then Return If(Length = 4, CDbl(BitConverter.ToSingle(Msg, Pos - 4)), BitConverter.ToDouble(Msg, Pos - 8))
                Dim Value As Long = 0
                For I As Integer = Length - 1 To 0 Step -1
                    Value = (Value << 8) Or Msg(Pos - Length + I)
                Next
                If Length < 8 And Type = &H26 And (Msg(Pos - 1) And &H80) <> 0 Then Value -= 1L << (Length * 8)
                Return Value
            Case &HE7
                Dim MaxLength As Integer = BitConverter.ToUInt16(Msg, Pos + 1)
                Pos += 8
                If MaxLength <> &HFFFF Then
                    Dim Length As Integer = BitConverter.ToUInt16(Msg, Pos)
                    Pos += 2
                    If Length = &HFFFF Then Return DBNull.Value
                    Pos += Length
                    Return Encoding.Unicode.GetString(Msg, Pos - Length, Length)
                End If
                Dim Total As ULong = BitConverter.ToUInt64(Msg, Pos)
                Pos += 8
                If Total = ULong.MaxValue Then Return DBNull.Value
                Dim Text As New MemoryStream
                Do
                    Dim Chunk As Integer = BitConverter.ToInt32(Msg, Pos)
                    Pos += 4
                    If Chunk = 0 Then Exit Do
                    Text.Write(Msg, Pos, Chunk)
                    Pos += Chunk
                Loop
                Return Encoding.Unicode.GetString(Text.ToArray())
            Case Else
                Throw New NotSupportedException("Parameter type 0x" & Type.ToString("X2") & " is not supported by the SQL Server stand-in.")
        End Select
    End Function

    ' Runs one statement on SQLite and answers with its rows or its count of changed rows, or with an error.
    Function Run(ByVal Db As SqliteConnection, ByVal Sql As String, ByVal Values As List(Of KeyValuePair(Of String, Object)), ByVal InProc As Boolean) As Byte()
        Dim W As New BinaryWriter(New MemoryStream)
        Dim DoneType As Byte = If(InProc, CByte(&HFF), CByte(&HFD))
        Try
            Using Cmd As SqliteCommand = Db.CreateCommand()
                Cmd.CommandText = Regex.Replace(Sql, "\bdbo\.", "", RegexOptions.IgnoreCase)
                For Each Value In Values
                    Cmd.Parameters.AddWithValue(Value.Key, Value.Value)
                Next
                ' Only this reader's first result is answered and NextResult is never called, so
                ' later SELECTs in a batch send no rows; SQL Server returns each.
                Using Reader As SqliteDataReader = Cmd.ExecuteReader()
                    If Reader.FieldCount = 0 Then
                        Done(W, DoneType, &H10, &HC5, Reader.RecordsAffected)
                    Else
                        Done(W, DoneType, &H10, &HC1, WriteRows(W, Reader))
                    End If
                End Using
            End Using
        Catch Ex As SqliteException
            WriteError(W, Ex.Message)
            Done(W, DoneType, 2, 0, 0)
        End Try
        If InProc Then
            W.Write(CByte(&H79))
            W.Write(0)
            Done(W, &HFE, 0, &HE0, 0)
        End If
        Return Bytes(W)
    End Function

    ' COLMETADATA and ROW tokens: a column whose values are all integers (or all reals) goes as bigint
    ' (or float); any other column goes as nvarchar(max), so text of any length comes back whole.
    Function WriteRows(ByVal W As BinaryWriter, ByVal Reader As SqliteDataReader) As Integer
        Dim Rows As New List(Of Object())
        While Reader.Read()
            Dim Row(Reader.FieldCount - 1) As Object
            Reader.GetValues(Row)
            Rows.Add(Row)
        End While
        Dim Kinds(Reader.FieldCount - 1) As Type
        W.Write(CByte(&H81))
        W.Write(CUShort(Reader.FieldCount))
        For C As Integer = 0 To Reader.FieldCount - 1
            For Each Row In Rows
                If Row(C) Is DBNull.Value Then Continue For
                ' Types come from the values, not from declared columns as in SQL Server, so an
                ' int column reads back through SqlDataReader as Int64 rather than Int32.
                Dim Kind As Type = If(TypeOf Row(C) Is Long Or TypeOf Row(C) Is Double, Row(C).GetType(), GetType(String))
                Kinds(C) = If(Kinds(C) Is Nothing Or Kinds(C) Is Kind, Kind, GetType(String))
            Next
            If Kinds(C) Is Nothing Then Kinds(C) = GetType(String)
            W.Write(0)
            W.Write(CUShort(1))
            If Kinds(C) Is GetType(String) Then
                W.Write(CByte(&HE7))
                W.Write(UShort.MaxValue)
                W.Write(Collation)
            Else
                W.Write(If(Kinds(C) Is GetType(Long), CByte(&H26), CByte(&H6D)))
                W.Write(CByte(8))
            End If
            BVarChar(W, Reader.GetName(C))
        Next
        For Each Row In Rows
            W.Write(CByte(&HD1))
            For C As Integer = 0 To Row.Length - 1
                If Kinds(C) Is GetType(String) And Row(C) Is DBNull.Value Then
                    W.Write(ULong.MaxValue)
                ElseIf Kinds(C) Is GetType(String) Then
                    Dim Text As Byte() = Encoding.Unicode.GetBytes(Convert.ToString(Row(C)))
                    W.Write(CULng(Text.Length))
                    If Text.Length > 0 Then
                        W.Write(Text.Length)
                        W.Write(Text)
                    End If
                    W.Write(0)
                ElseIf Row(C) Is DBNull.Value Then
                    W.Write(CByte(0))
                Else
                    W.Write(CByte(8))
                    If Kinds(C) Is GetType(Long) Then W.Write(CLng(Row(C))) Else W.Write(CDbl(Row(C)))
                End If
            Next
        Next
        Return Rows.Count
    End Function

    Function Failure(ByVal Message As String) As Byte()
        Dim W As New BinaryWriter(New MemoryStream)
        WriteError(W, Message)
        Done(W, &HFD, 2, 0, 0)
        Return Bytes(W)
    End Function

    Sub WriteError(ByVal W As BinaryWriter, ByVal Message As String)
        Token(W, &HAA, Sub(T)
                             ' Every error carries number 50000, state 1 and severity 16, whatever
                             ' went wrong; SQL Server sends the real error's number and severity.
                             T.Write(50000)
                             T.Write(CByte(1))
                             T.Write(CByte(16))
                             T.Write(CUShort(Message.Length))
                             T.Write(Encoding.Unicode.GetBytes(Message))
                             BVarChar(T, "stand-in")
                             BVarChar(T, "")
                             T.Write(1)
                         End Sub)
    End Sub

    Sub Done(ByVal W As BinaryWriter, ByVal Type As Byte, ByVal Status As UShort, ByVal Command As UShort, ByVal Count As Long)
        W.Write(Type)
        W.Write(Status)
        W.Write(Command)
        W.Write(Count)
    End Sub

    ' A token with a 2-byte length before its body.
    Sub Token(ByVal W As BinaryWriter, ByVal Type As Byte, ByVal Body As Action(Of BinaryWriter))
        Dim T As New BinaryWriter(New MemoryStream)
        Body(T)
        W.Write(Type)
        W.Write(CUShort(T.BaseStream.Length))
        W.Write(Bytes(T))
    End Sub

    Sub BVarChar(ByVal W As BinaryWriter, ByVal Text As String)
        W.Write(CByte(Text.Length))
        W.Write(Encoding.Unicode.GetBytes(Text))
    End Sub

    Function Bytes(ByVal W As BinaryWriter) As Byte()
        Return CType(W.BaseStream, MemoryStream).ToArray()
    End Function

    ' One SQLite file per database name (names match case-insensitively), made from its schema file if new.
    Function Open(ByVal Name As String) As SqliteConnection
        SyncLock DataFolder
            Dim File As String = Path.Combine(DataFolder, Name.ToLowerInvariant() & ".db")
            Dim IsNew As Boolean = Not IO.File.Exists(File)
            Dim Db As New SqliteConnection("Data Source=" & File)
            Db.Open()
            Dim Schema As String = Directory.GetFiles(SchemaFolder, "*.sql").FirstOrDefault(Function(F) Path.GetFileNameWithoutExtension(F).Equals(Name, StringComparison.OrdinalIgnoreCase))
            If IsNew And Schema IsNot Nothing Then
                Using Cmd As SqliteCommand = Db.CreateCommand()
                    Cmd.CommandText = IO.File.ReadAllText(Schema)
                    Cmd.ExecuteNonQuery()
                End Using
            End If
            Return Db
        End SyncLock
    End Function
End Module
