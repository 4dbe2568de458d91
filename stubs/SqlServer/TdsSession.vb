' Stand-in for Microsoft SQL Server: one client connection, spoken to in TDS, its databases
' handed to SQLite.
Imports System.IO
Imports System.Net.Sockets
Imports System.Text
Imports System.Text.RegularExpressions
Imports Mono.Data.Sqlite

Friend Class TdsSession

    Private ReadOnly _client As TcpClient
    Private ReadOnly _user As String
    Private ReadOnly _password As String
    Private ReadOnly _folder As String
    Private ReadOnly _reply As New MemoryStream()
    Private _version As UInteger
    Private _connection As SqliteConnection

    Public Sub New(ByVal client As TcpClient, ByVal user As String, ByVal password As String, ByVal folder As String)
        _client = client
        _user = user
        _password = password
        _folder = folder
    End Sub

    ''' <summary>
    ''' TDS 7.2 and later have longer row counts and user types, and headers before a batch.
    ''' </summary>
    Private ReadOnly Property Tds72 As Boolean
        Get
            Return _version >= &H72090002UI
        End Get
    End Property

    Public Sub Run()
        Try
            Using _client
                Dim stream As NetworkStream = _client.GetStream()
                Do
                    Dim type As Byte
                    Dim message As Byte() = ReadMessage(stream, type)
                    If message Is Nothing Then Return
                    Dim open As Boolean = True
                    Select Case type
                        Case &H12
                            PreLogin()
                        Case &H10
                            open = Login(message)
                        Case &H1
                            Execute(Encoding.Unicode.GetString(message, If(Tds72, BitConverter.ToInt32(message, 0), 0), message.Length - If(Tds72, BitConverter.ToInt32(message, 0), 0)), New Dictionary(Of String, Object))
                        Case &H3
                            Rpc(message)
                        Case &H6
                            Done(&H20, 0)
                        Case Else
                            Fail(50000, $"Message type {type} is not served by the stand-in.")
                    End Select
                    Send(stream)
                    If Not open Then Return
                Loop
            End Using
        Catch ex As IOException
        Finally
            If _connection IsNot Nothing Then _connection.Dispose()
        End Try
    End Sub

#Region "Packets"

    Private Shared Function ReadMessage(ByVal stream As Stream, ByRef type As Byte) As Byte()
        Dim message As New MemoryStream()
        Dim header(7) As Byte
        Do
            If Not ReadFully(stream, header) Then Return Nothing
            type = header(0)
            Dim payload((header(2) * 256 + header(3)) - 9) As Byte
            If Not ReadFully(stream, payload) Then Return Nothing
            message.Write(payload, 0, payload.Length)
        Loop Until (header(1) And 1) = 1
        Return message.ToArray()
    End Function

    Private Shared Function ReadFully(ByVal stream As Stream, ByVal buffer As Byte()) As Boolean
        Dim read As Integer = 0
        Do While read < buffer.Length
            Dim count As Integer = stream.Read(buffer, read, buffer.Length - read)
            If count = 0 Then Return False
            read += count
        Loop
        Return True
    End Function

    ''' <summary>
    ''' Sends the tokens written so far as a tabular result, in packets of 4096 bytes.
    ''' </summary>
    Private Sub Send(ByVal stream As Stream)
        Dim data As Byte() = _reply.ToArray()
        _reply.SetLength(0)
        Dim offset As Integer = 0
        Dim packetId As Byte = 1
        Do
            Dim size As Integer = Math.Min(4088, data.Length - offset)
            Dim last As Boolean = offset + size = data.Length
            stream.Write({&H4, If(last, CByte(1), CByte(0)), CByte((size + 8) >> 8), CByte((size + 8) And &HFF), 0, 0, packetId, 0}, 0, 8)
            stream.Write(data, offset, size)
            offset += size
            packetId = CByte((packetId + 1) And &HFF)
            If last Then Exit Do
        Loop
    End Sub

#End Region

#Region "Tokens"

    Private Sub Write(ByVal ParamArray bytes As Byte())
        _reply.Write(bytes, 0, bytes.Length)
    End Sub

    Private Shared Function Text(ByVal value As String, ByVal lengthBytes As Integer) As Byte()
        Dim chars As Byte() = Encoding.Unicode.GetBytes(value)
        Dim length As Byte() = If(lengthBytes = 1, {CByte(value.Length)}, BitConverter.GetBytes(CUShort(value.Length)))
        Return length.Concat(chars).ToArray()
    End Function

    ''' <summary>
    ''' A token with a two-byte length before its body.
    ''' </summary>
    Private Sub Token(ByVal type As Byte, ByVal body As IEnumerable(Of Byte))
        Dim bytes As Byte() = body.ToArray()
        Write(type)
        Write(BitConverter.GetBytes(CUShort(bytes.Length)))
        Write(bytes)
    End Sub

    Private Sub Done(ByVal status As UShort, ByVal count As Long)
        Write(&HFD)
        Write(BitConverter.GetBytes(status))
        Write(0, 0)
        Write(If(Tds72, BitConverter.GetBytes(count), BitConverter.GetBytes(CInt(count))))
    End Sub

    ''' <summary>
    ''' An error with SQL Server's number, and the DONE that ends the answer.
    ''' </summary>
    Private Sub Fail(ByVal number As Integer, ByVal message As String, Optional ByVal done As Boolean = True)
        Token(&HAA, BitConverter.GetBytes(number).Concat({CByte(1), CByte(16)}).Concat(Text(message, 2)).Concat(Text("STANDIN", 1)).Concat(Text("", 1)).Concat(If(Tds72, BitConverter.GetBytes(1), BitConverter.GetBytes(1S))))
        If done Then Me.Done(2, 0)
    End Sub

    Private Sub EnvChange(ByVal type As Byte, ByVal newValue As String, ByVal oldValue As String)
        Token(&HE3, {type}.Concat(Text(newValue, 1)).Concat(Text(oldValue, 1)))
    End Sub

#End Region

#Region "Login"

    ''' <summary>
    ''' Answers the pre-login: version 16.0, no encryption.
    ''' </summary>
    Private Sub PreLogin()
        Write(0, 0, 11, 0, 6, 1, 0, 17, 0, 1, &HFF, 16, 0, 0, 0, 0, 0, 2)
    End Sub

    Private Function Login(ByVal message As Byte()) As Boolean
        _version = BitConverter.ToUInt32(message, 4)
        Dim user As String = LoginText(message, 40, False)
        Dim password As String = LoginText(message, 44, True)
        Dim database As String = LoginText(message, 68, False)
        If user <> _user OrElse password <> _password Then
            Fail(18456, $"Login failed for user '{user}'.")
            Return False
        End If
        If database = "" Then database = "master"
        If Not OpenDatabase(database) Then
            Fail(4060, $"Cannot open database ""{database}"" requested by the login. The login failed.", False)
            Fail(18456, $"Login failed for user '{user}'.")
            Return False
        End If
        EnvChange(1, database, "master")
        Dim version As Byte() = BitConverter.GetBytes(_version).Reverse().ToArray()
        Token(&HAD, {CByte(1)}.Concat(version).Concat(Text("Microsoft SQL Server", 1)).Concat({CByte(16), CByte(0), CByte(0), CByte(0)}))
        ' The packet size is always reported as 4096, and Send always splits at that size,
        ' whatever the login asked for; SQL Server agrees on the size that the login requests.
        EnvChange(4, "4096", "4096")
        Token(&HE3, {CByte(7), CByte(5)}.Concat(Collation).Concat({CByte(0)}))
        Done(0, 0)
        Return True
    End Function

    ''' <summary>
    ''' A text of the login record from its offset and length; the password is stored with its
    ''' nibbles swapped and XOR A5.
    ''' </summary>
    Private Shared Function LoginText(ByVal message As Byte(), ByVal position As Integer, ByVal password As Boolean) As String
        Dim offset As Integer = BitConverter.ToUInt16(message, position)
        Dim bytes As Byte() = message.Skip(offset).Take(BitConverter.ToUInt16(message, position + 2) * 2).ToArray()
        If password Then bytes = bytes.Select(Function(b) CByte((((b Xor &HA5) << 4) And &HF0) Or ((b Xor &HA5) >> 4))).ToArray()
        Return Encoding.Unicode.GetString(bytes)
    End Function

    Private Function DatabasePath(ByVal name As String) As String
        Return Path.Combine(_folder, name & ".sqlite")
    End Function

    ''' <summary>
    ''' master holds no tables here; every other database is an SQLite file. The views TABLES
    ''' and COLUMNS answer what INFORMATION_SCHEMA answers.
    ''' </summary>
    Private Function OpenDatabase(ByVal name As String) As Boolean
        If name <> "master" AndAlso Not File.Exists(DatabasePath(name)) Then Return False
        _connection = New SqliteConnection("Data Source=" & If(name = "master", ":memory:", DatabasePath(name)))
        _connection.Open()
        ' Only TABLE_NAME, COLUMN_NAME and CHARACTER_MAXIMUM_LENGTH exist, far fewer than SQL
        ' Server's INFORMATION_SCHEMA views have. The length is parsed from the declared type
        ' text: NVARCHAR(50) leaves '50)', which casts to 50, while TEXT has no parenthesis and
        ' gives 0, where SQL Server gives NULL for a type without a length.
        Using command As New SqliteCommand("CREATE TEMP VIEW TABLES AS SELECT name AS TABLE_NAME FROM main.sqlite_master WHERE type = 'table';" &
                                           "CREATE TEMP VIEW COLUMNS AS SELECT m.name AS TABLE_NAME, p.name AS COLUMN_NAME, CAST(substr(p.type, instr(p.type, '(') + 1) AS INTEGER) AS CHARACTER_MAXIMUM_LENGTH FROM main.sqlite_master m, pragma_table_info(m.name) p WHERE m.type = 'table'", _connection)
            command.ExecuteNonQuery()
        End Using
        Return True
    End Function

#End Region

#Region "Commands"

    ''' <summary>
    ''' sp_executesql: the statement, the declarations and the values of its parameters.
    ''' </summary>
    Private Sub Rpc(ByVal message As Byte())
        Dim reader As New BinaryReader(New MemoryStream(message))
        If Tds72 Then reader.ReadBytes(reader.ReadInt32() - 4)
        Dim nameLength As UShort = reader.ReadUInt16()
        ' The procedure name (or its id when the length is FFFF) and the option flags are skipped,
        ' so every RPC runs as sp_executesql, unlike SQL Server, which runs the procedure it is
        ' given.
        reader.ReadBytes(If(nameLength = &HFFFF, 2, nameLength * 2) + 2)
        Dim values As New List(Of KeyValuePair(Of String, Object))
        Do While reader.BaseStream.Position < reader.BaseStream.Length
            Dim name As String = Encoding.Unicode.GetString(reader.ReadBytes(reader.ReadByte() * 2))
            reader.ReadByte()
            values.Add(New KeyValuePair(Of String, Object)(name, ReadValue(reader)))
        Loop
        ' The declarations, the second parameter, are not read; the names and values after them go
        ' to SQLite as they are.
        Execute(CStr(values(0).Value), values.Skip(2).ToDictionary(Function(v) v.Key, Function(v) v.Value))
    End Sub

    ''' <summary>
    ''' A parameter value: INTN, or NVARCHAR (up to MAX, sent in chunks).
    ''' </summary>
    Private Shared Function ReadValue(ByVal reader As BinaryReader) As Object
        Dim type As Byte = reader.ReadByte()
        If type = &H26 Then
            reader.ReadByte()
            Dim length As Byte = reader.ReadByte()
            Dim bytes As Byte() = reader.ReadBytes(length).Concat(New Byte(7) {}).ToArray()
            Return If(length = 0, DBNull.Value, CObj(BitConverter.ToInt64(bytes, 0)))
        End If
        If type <> &HE7 Then Throw New NotSupportedException($"Parameter type {type} is not served by the stand-in.")
        Dim maxLength As UShort = reader.ReadUInt16()
        reader.ReadBytes(5)
        If maxLength <> &HFFFF Then
            Dim length As UShort = reader.ReadUInt16()
            Return If(length = &HFFFF, DBNull.Value, CObj(Encoding.Unicode.GetString(reader.ReadBytes(length))))
        End If
        If reader.ReadUInt64() = ULong.MaxValue Then Return DBNull.Value
        Dim text As New MemoryStream()
        Do
            Dim chunk As Integer = reader.ReadInt32()
            If chunk = 0 Then Return Encoding.Unicode.GetString(text.ToArray())
            text.Write(reader.ReadBytes(chunk), 0, chunk)
        Loop
    End Function

    Private Sub Execute(ByVal sql As String, ByVal parameters As Dictionary(Of String, Object))
        Console.WriteLine(sql)
        Dim statement As String = sql.Trim().TrimEnd(";"c)
        Dim database As Match = Regex.Match(statement, "^(CREATE|DROP) DATABASE \[(.+)\]$", RegexOptions.IgnoreCase)
        If database.Success Then
            CreateOrDropDatabase(database.Groups(1).Value.ToUpperInvariant() = "CREATE", database.Groups(2).Value.Replace("]]", "]"))
        ElseIf Regex.IsMatch(statement, "^SELECT name FROM sys\.databases", RegexOptions.IgnoreCase) Then
            ' Anything after sys.databases, such as a WHERE clause, is ignored: every SQLite file
            ' plus master is listed, where SQL Server would filter.
            Dim names = Directory.GetFiles(_folder, "*.sqlite").Select(Function(f) Path.GetFileNameWithoutExtension(f)).Concat({"master"}).OrderBy(Function(n) n, StringComparer.OrdinalIgnoreCase)
            Columns({"name"}, {GetType(String)})
            For Each name In names
                Row({name})
            Next
            Done(&H10, names.Count())
        Else
            ' Every other statement reaches SQLite unchanged apart from the dropped
            ' INFORMATION_SCHEMA prefix, so T-SQL that SQLite rejects fails here even where SQL
            ' Server accepts it.
            Query(Regex.Replace(statement, "INFORMATION_SCHEMA\.", "", RegexOptions.IgnoreCase), parameters)
        End If
    End Sub

    Private Sub CreateOrDropDatabase(ByVal create As Boolean, ByVal name As String)
        Dim exists As Boolean = File.Exists(DatabasePath(name))
        If create AndAlso exists Then
            Fail(1801, $"Database '{name}' already exists. Choose a different database name.")
        ElseIf Not create AndAlso Not exists Then
            Fail(3701, $"Cannot drop the database '{name}', because it does not exist or you do not have permission.")
        Else
            If create Then File.WriteAllBytes(DatabasePath(name), {}) Else File.Delete(DatabasePath(name))
            Done(0, 0)
        End If
    End Sub

    Private Sub Query(ByVal sql As String, ByVal parameters As Dictionary(Of String, Object))
        Try
            Using command As New SqliteCommand(sql, _connection)
                For Each parameter In parameters
                    command.Parameters.AddWithValue(parameter.Key, parameter.Value)
                Next
                Using reader = command.ExecuteReader()
                    If reader.FieldCount = 0 Then
                        Done(&H10, Math.Max(reader.RecordsAffected, 0))
                        Return
                    End If
                    Columns(Enumerable.Range(0, reader.FieldCount).Select(Function(i) reader.GetName(i)).ToArray(), Enumerable.Range(0, reader.FieldCount).Select(Function(i) reader.GetFieldType(i)).ToArray())
                    Dim count As Integer = 0
                    Do While reader.Read()
                        Row(Enumerable.Range(0, reader.FieldCount).Select(Function(i) reader.GetValue(i)).ToArray())
                        count += 1
                    Loop
                    Done(&H10, count)
                End Using
            End Using
        Catch ex As SqliteException
            Fail(If(ex.Message.Contains("no such table"), 208, If(ex.Message.Contains("already exists"), 2714, 50000)), ex.Message)
        End Try
    End Sub

#End Region

#Region "Result sets"

    Private _types As Type()

    ''' <summary>
    ''' Latin1_General, case-insensitive, the collation of every text here.
    ''' </summary>
    Private Shared ReadOnly Collation As Byte() = {9, 4, &HD0, 0, &H34}

    ''' <summary>
    ''' Whole numbers go as INTN(8), other numbers as FLTN(8), everything else as NVARCHAR.
    ''' </summary>
    Private Shared Function Kind(ByVal type As Type) As Byte
        ' Boolean columns go as INTN(8) and Decimal as FLTN(8), where SQL Server sends BIT and
        ' DECIMAL types.
        If {GetType(Long), GetType(Integer), GetType(Short), GetType(Byte), GetType(Boolean)}.Contains(type) Then Return &H26
        If {GetType(Double), GetType(Single), GetType(Decimal)}.Contains(type) Then Return &H6D
        Return &HE7
    End Function

    Private Sub Columns(ByVal names As String(), ByVal types As Type())
        _types = types
        Write(&H81)
        Write(BitConverter.GetBytes(CUShort(names.Length)))
        For i = 0 To names.Length - 1
            Write(If(Tds72, New Byte() {0, 0, 0, 0}, New Byte() {0, 0}))
            Write(1, 0, Kind(types(i)))
            If Kind(types(i)) = &HE7 Then
                ' Every text column is described with one fixed NVARCHAR length rather than its
                ' declared one, which SQL Server would give.
                Write(&H40, &H1F)
                If _version >= &H71000000UI Then Write(Collation)
            Else
                Write(8)
            End If
            Write(Text(names(i), 1))
        Next
    End Sub

    Private Sub Row(ByVal values As Object())
        Write(&HD1)
        For i = 0 To values.Length - 1
            Dim value As Object = values(i)
            Select Case Kind(_types(i))
                Case &H26
                    Write(If(IsDBNull(value), {CByte(0)}, {CByte(8)}.Concat(BitConverter.GetBytes(Convert.ToInt64(value))).ToArray()))
                Case &H6D
                    Write(If(IsDBNull(value), {CByte(0)}, {CByte(8)}.Concat(BitConverter.GetBytes(Convert.ToDouble(value))).ToArray()))
                Case Else
                    If IsDBNull(value) Then
                        Write(&HFF, &HFF)
                    Else
                        Dim bytes As Byte() = Encoding.Unicode.GetBytes(Convert.ToString(value))
                        Write(BitConverter.GetBytes(CUShort(bytes.Length)))
                        Write(bytes)
                    End If
            End Select
        Next
    End Sub

#End Region

End Class
