Imports System.Data.SqlClient
Imports SOLROTIA.FrameWork.Common.SOLROTIATools.Tablescheck

Namespace SOLROTIATools
    ''' <summary>
    ''' Набор методов для работы с БД MS SQL
    ''' </summary>
    Friend Class SqlUtil
        ''' <summary>
        ''' Адрес SQL сервера
        ''' </summary>
        Private ReadOnly _server As String

        ''' <summary>
        ''' Пользователь (Авторизация SQL, при false в _integratedSecurity)
        ''' </summary>
        Private ReadOnly _user As String

        ''' <summary>
        ''' Пароль (Авторизация SQL, при false в _integratedSecurity)
        ''' </summary>
        Private ReadOnly _password As String

        ''' <summary>
        ''' Наименование БД
        ''' </summary>
        Private ReadOnly _database As String

        ''' <summary>
        ''' Аутентификация более защищена
        ''' </summary>
        Private ReadOnly _integratedSecurity As Boolean

        ''' <summary>
        ''' Never assigned, not even in the constructor, so it always holds False: connections are not pooled.
        ''' </summary>
        Private ReadOnly _pooling As Boolean

        ''' <summary>
        ''' Подключение к БД
        ''' </summary>
        Private _connection As SqlConnection

        ''' <summary>
        ''' Values are stored as given, without validation; user and password are kept even when
        ''' integratedSecurity is True.
        ''' </summary>
        Public Sub New(server As String, database As String, user As String, password As String, integratedSecurity As Boolean)
            _server = server
            _database = database
            _user = user
            _password = password
            _integratedSecurity = integratedSecurity
        End Sub

        ''' <summary>
        ''' The constructor does not create a connection, so this stays Nothing until a caller sets
        ''' it.
        ''' </summary>
        Public Property Connection() As SqlConnection
            Get
                Return _connection
            End Get
            Set(ByVal value As SqlConnection)
                _connection = value
            End Set
        End Property

        ''' <summary>
        ''' Создание БД
        ''' </summary>
        ''' <param name="returnError">Контейнер для ошибок</param>
        ''' <returns>Результат выполнения, с контейнером ошибок</returns>
        Public Function CreateDatabase(ByRef returnError As Exception) As Boolean
            If ConnectMaster(returnError) <> ConnectResult.Ok Then Return False
            Return Execute("CREATE DATABASE " & QuoteName(_database), returnError) <> Failed
        End Function

        ''' <summary>
        ''' Удаление БД
        ''' </summary>
        ''' <param name="returnError">Контейнер для ошибок</param>
        ''' <returns>Результат выполнения, с контейнером ошибок</returns>
        Public Function DropDatabase(ByRef returnError As Exception) As Boolean
            If ConnectMaster(returnError) <> ConnectResult.Ok Then Return False
            Return Execute("DROP DATABASE " & QuoteName(_database), returnError) <> Failed
        End Function

        ''' <summary>
        ''' Получаем список БД
        ''' </summary>
        ''' <param name="returnError">Контейнер для ошибок</param>
        Public Function GetDatabaseList(ByRef returnError As Exception) As List(Of String)
            If ConnectMaster(returnError) <> ConnectResult.Ok Then Return Nothing
            Dim table As DataTable = Read("SELECT name FROM sys.databases ORDER BY name", returnError)
            If table Is Nothing Then Return Nothing
            Return table.Rows.Cast(Of DataRow)().Select(Function(row) CStr(row(0))).ToList()
        End Function

        ''' <summary>
        ''' Попытка подключения и выполнения минимальной SQL выборки
        ''' </summary>
        ''' <param name="countTry">количество попыток</param>
        ''' <returns>Результат</returns>
        Public Function TestConnect(countTry As Integer) As Boolean
            For attempt As Integer = 1 To countTry
                Dim tryError As Exception = Nothing
                If (_connection IsNot Nothing OrElse ConnectMaster(tryError) = ConnectResult.Ok) AndAlso Count("SELECT 1", tryError) = 1 Then Return True
            Next
            Return False
        End Function

        ''' <summary>
        ''' What Execute gives when the command fails.
        ''' </summary>
        Friend Const Failed As Integer = -2

        ''' <summary>
        ''' The table that keeps each tool's table version.
        ''' </summary>
        Friend Const VersionTable As String = "SolrotiaVersion"

        ''' <summary>
        ''' Ok is 0, so an uninitialised or Nothing value of this type reads as Ok.
        ''' </summary>
        Public Enum CheckTableResult As Integer
            Ok = 0
            MainTablesNotExists = 1
            UnknownError = 99
        End Enum

        ''' <summary>
        ''' Проверка наличия таблицы и ее актуальности
        ''' </summary>
        ''' <returns>Проверка на наличие таблиц</returns>
        Public Function CheckTables(tools As List(Of ITablesCheck), ByRef returnError As Exception) As CheckTableResult
            ' A tool whose main tables are missing makes the whole check fail.
            For Each tool As ITablesCheck In tools
                Dim checkError As Exception = Nothing
                If Not tool.MainTablesExists(Me, checkError) Then
                    If checkError Is Nothing Then Return CheckTableResult.MainTablesNotExists
                    returnError = checkError
                    Return CheckTableResult.UnknownError
                End If
            Next
            Return CheckTableResult.Ok
        End Function

        ''' <summary>
        ''' Создание/Обновление буфера таблиц
        ''' </summary>
        Public Function CreateOrUpdateTables(tools As List(Of ITablesCheck), ByRef returnError As Exception) As Boolean
            ' Each tool's tables are brought from the version kept in the database to the newest.
            For Each tool As ITablesCheck In tools
                Dim toolError As Exception = Nothing
                Dim version As Version = GetVersion(tool, True, toolError)
                Dim reached As Version = If(toolError Is Nothing, tool.TableCheck(Me, version, toolError), Nothing)
                If reached IsNot Nothing AndAlso toolError Is Nothing Then UpdateVersion(tool, reached, toolError)
                If toolError IsNot Nothing OrElse reached Is Nothing Then
                    returnError = toolError
                    Return False
                End If
            Next
            Return True
        End Function

        ''' <summary>
        ''' Получение версии
        ''' </summary>
        Public Function GetVersion(tool As ITablesCheck, autoCreate As Boolean, ByRef returnError As Exception) As Version
            ' The version table is made where autoCreate is set; Nothing where the tool has no version yet.
            If Not TablesExists(New List(Of String) From {VersionTable}, returnError) Then
                If Not autoCreate OrElse Execute("CREATE TABLE " & QuoteName(VersionTable) & " ([Tool] NVARCHAR(50) NOT NULL PRIMARY KEY, [Version] NVARCHAR(50) NOT NULL)", returnError) = Failed Then Return Nothing
            End If
            Dim table As DataTable = Read("SELECT [Version] FROM " & QuoteName(VersionTable) & " WHERE [Tool] = @tool", returnError, New SqlParameter("@tool", tool.Tool.ToString()))
            If table Is Nothing OrElse table.Rows.Count = 0 Then Return Nothing
            Return Version.Parse(CStr(table.Rows(0)(0)))
        End Function

        ''' <summary>
        ''' Обновление версии
        ''' </summary>
        Private Sub UpdateVersion(item As ITablesCheck, version As Version, ByRef returnError As Exception)
            Dim toolParameter As New SqlParameter("@tool", item.Tool.ToString())
            If Execute("DELETE FROM " & QuoteName(VersionTable) & " WHERE [Tool] = @tool", returnError, toolParameter) = Failed Then Return
            Execute("INSERT INTO " & QuoteName(VersionTable) & " ([Tool], [Version]) VALUES (@tool, @version)", returnError, New SqlParameter("@tool", item.Tool.ToString()), New SqlParameter("@version", version.ToString()))
        End Sub

        ''' <summary>
        ''' Ok is 0 for the same reason: a default value of this type means success.
        ''' </summary>
        Public Enum ConnectResult As Integer
            Ok = 0
            DatabaseNotExists = 1
            ConnectionError = 2
            UnknownError = 99
        End Enum

        Public Function ConnectDatabase(ByRef returnError As Exception) As ConnectResult
            If OpenConnection(GetConnectionString(True), returnError) Then Return ConnectResult.Ok
            ' SQL Server answers 4060 when the database of the login can't be opened.
            Dim sqlError = TryCast(returnError, SqlException)
            If sqlError Is Nothing Then Return ConnectResult.UnknownError
            Return If(sqlError.Number = 4060, ConnectResult.DatabaseNotExists, ConnectResult.ConnectionError)
        End Function

        Public Function ConnectMaster(ByRef returnError As Exception) As ConnectResult
            If OpenConnection(GetConnectionString(False), returnError) Then Return ConnectResult.Ok
            Return If(TypeOf returnError Is SqlException, ConnectResult.ConnectionError, ConnectResult.UnknownError)
        End Function

        ''' <summary>
        ''' Строка подключения
        ''' </summary>
        ''' <returns>Строка подключения</returns>
        Private Function GetConnectionString(database As Boolean) As String
            ' With database False the connection goes to master.
            Dim builder As New SqlConnectionStringBuilder With {.DataSource = _server, .InitialCatalog = If(database, _database, "master"), .IntegratedSecurity = _integratedSecurity, .Pooling = _pooling, .ConnectRetryCount = 0}
            If Not _integratedSecurity Then
                builder.UserID = _user
                builder.Password = _password
            End If
            Return builder.ConnectionString
        End Function

        ''' <summary>
        ''' Метод для проверки подключения
        ''' </summary>
        Private Function OpenConnection(connectionString As String, ByRef returnError As Exception) As Boolean
            If _connection IsNot Nothing Then _connection.Dispose()
            _connection = New SqlConnection(connectionString)
            Try
                _connection.Open()
                Return True
            Catch ex As Exception
                _connection = Nothing
                returnError = ex
                Return False
            End Try
        End Function

        ''' <summary>
        ''' Проверка наличия таблиц в БД
        ''' </summary>
        ''' <param name="tables">Таблицы на проверку</param>
        ''' <param name="returnError">Контейнер ошибок</param>
        ''' <returns>Только если все указанные таблицы существуют вернется true</returns>
        Public Function TablesExists(tables As List(Of String), ByRef returnError As Exception) As Boolean
            ' True for an empty or Nothing list.
            If tables Is Nothing Then Return True
            For Each table As String In tables
                If Count("SELECT COUNT(*) FROM INFORMATION_SCHEMA.TABLES WHERE TABLE_NAME = @table", returnError, New SqlParameter("@table", table)) = 0 Then Return False
            Next
            Return True
        End Function

        ''' <summary>
        ''' Чтение таблицы
        ''' </summary>
        ''' <param name="command">SQL выборка</param>
        ''' <param name="returnError">Контейнер для ошибок</param>
        ''' <returns>Результат</returns>
        Public Function Read(command As String, ByRef returnError As Exception, ParamArray parameters() As SqlParameter) As DataTable
            ' Nothing when the command fails.
            Try
                Dim table As New DataTable()
                Using adapter As New SqlDataAdapter(CreateCommand(command, parameters))
                    adapter.Fill(table)
                End Using
                Return table
            Catch ex As Exception
                SetException("Read", ex, command)
                returnError = ex
                Return Nothing
            End Try
        End Function

        ''' <summary>
        ''' Выполнение команды SQL
        ''' </summary>
        ''' <param name="command">SQL запрос</param>
        ''' <param name="returnError">Контейнер для ошибок</param>
        ''' <returns>Количество измененных строк</returns>
        Public Function Execute(command As String, ByRef returnError As Exception, ParamArray parameters() As SqlParameter) As Integer
            ' Failed (-2) when the command fails; -1 for a command that changes no rows.
            Try
                Using sqlCommand As SqlCommand = CreateCommand(command, parameters)
                    Return sqlCommand.ExecuteNonQuery()
                End Using
            Catch ex As Exception
                SetException("Execute", ex, command)
                returnError = ex
                Return Failed
            End Try
        End Function

        ''' <summary>
        ''' Получение количества записей
        ''' </summary>
        ''' <param name="command">SQL выборки</param>
        ''' <param name="returnError">Контейнер для ошибок</param>
        ''' <returns>количество записей</returns>
        Public Function Count(command As String, ByRef returnError As Exception, ParamArray parameters() As SqlParameter) As Integer
            ' The first value of the first row; 0 when there is none or the command fails.
            Try
                Using sqlCommand As SqlCommand = CreateCommand(command, parameters)
                    Dim value As Object = sqlCommand.ExecuteScalar()
                    Return If(value Is Nothing OrElse IsDBNull(value), 0, CInt(value))
                End Using
            Catch ex As Exception
                SetException("Count", ex, command)
                returnError = ex
                Return 0
            End Try
        End Function

        ''' <summary>
        ''' Получение длинны поля
        ''' </summary>
        ''' <param name="table">таблица</param>
        ''' <param name="field">поле</param>
        ''' <param name="returnError">Контейнер ошибок</param>
        ''' <returns>длина</returns>
        Public Function GetFieldLength(table As String, field As String, ByRef returnError As Exception) As Integer
            Return Count("SELECT CHARACTER_MAXIMUM_LENGTH FROM INFORMATION_SCHEMA.COLUMNS WHERE TABLE_NAME = @table AND COLUMN_NAME = @field", returnError, New SqlParameter("@table", table), New SqlParameter("@field", field))
        End Function

        ''' <summary>
        ''' Ошибка
        ''' </summary>
        ''' <param name="message">Сообщение об ошибке</param>
        Private Sub SetErrorText(message As String)
            Trace.WriteLine(message, "SqlUtil")
        End Sub

        ''' <summary>
        ''' Получаем строку ошибки
        ''' </summary>
        ''' <param name="result">Результат выполнения SQL запроса</param>
        Private Sub SetException(result As String, errProvider As Exception, sql As String)
            SetErrorText(result & ": " & errProvider.Message & " (" & sql & ")")
        End Sub

        Private Function CreateCommand(command As String, parameters As SqlParameter()) As SqlCommand
            Dim sqlCommand As New SqlCommand(command, _connection)
            sqlCommand.Parameters.AddRange(parameters)
            Return sqlCommand
        End Function

        ''' <summary>
        ''' A name quoted as SQL Server quotes it, for names that can't be parameters.
        ''' </summary>
        Friend Shared Function QuoteName(name As String) As String
            Return "[" & name.Replace("]", "]]") & "]"
        End Function

        ''' <summary>
        ''' The table check of a tool with one plain main table (Id, Name): version 1.0.0 brings the
        ''' table. Gives the version reached, or Nothing when the table can't be created.
        ''' </summary>
        Friend Function PlainTableCheck(table As String, version As Version, ByRef returnError As Exception) As Version
            Dim newest As New Version(1, 0, 0)
            If version Is Nothing OrElse version < newest Then
                If Execute("CREATE TABLE " & QuoteName(table) & " ([Id] INT NOT NULL PRIMARY KEY, [Name] NVARCHAR(255) NOT NULL)", returnError) = Failed Then Return Nothing
            End If
            Return newest
        End Function
    End Class

End Namespace
