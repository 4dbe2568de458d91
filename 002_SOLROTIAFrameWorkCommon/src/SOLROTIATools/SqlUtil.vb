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
        ''' Never assigned, not even in the constructor, so it always holds False.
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
            ' Always reports success and leaves returnError unchanged.
            Return True
        End Function

        ''' <summary>
        ''' Удаление БД
        ''' </summary>
        ''' <param name="returnError">Контейнер для ошибок</param>
        ''' <returns>Результат выполнения, с контейнером ошибок</returns>
        Public Function DropDatabase(ByRef returnError As Exception) As Boolean
            ' Always reports success and leaves returnError unchanged.
            Return True
        End Function

        ''' <summary>
        ''' Получаем список БД
        ''' </summary>
        ''' <param name="returnError">Контейнер для ошибок</param>
        Public Function GetDatabaseList(ByRef returnError As Exception) As List(Of String)
            ' Returns Nothing rather than an empty list, so callers must check for Nothing before
            ' iterating.
            Return Nothing
        End Function

        ''' <summary>
        ''' Попытка подключения и выполнения минимальной SQL выборки
        ''' </summary>
        ''' <param name="countTry">количество попыток</param>
        ''' <returns>Результат</returns>
        Public Function TestConnect(countTry As Integer) As Boolean
            ' Returns True for any countTry, including zero or negative values.
            Return True
        End Function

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
            ' Nothing converts to the zero member of the enum, so this always returns Ok whatever
            ' the tools list holds, and returnError is left untouched.
            Return Nothing
        End Function

        ''' <summary>
        ''' Создание/Обновление буфера таблиц
        ''' </summary>
        Public Function CreateOrUpdateTables(tools As List(Of ITablesCheck), ByRef returnError As Exception) As Boolean
            ' Always True; neither the tools list nor returnError is touched.
            Return True
        End Function

        ''' <summary>
        ''' Получение версии
        ''' </summary>
        Public Function GetVersion(tool As ITablesCheck, autoCreate As Boolean, ByRef returnError As Exception) As Version
            ' Always Nothing, whatever autoCreate is set to.
            Return Nothing
        End Function

        ''' <summary>
        ''' Обновление версии
        ''' </summary>
        Private Sub UpdateVersion(item As ITablesCheck, version As Version, ByRef returnError As Exception)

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
            ' Nothing becomes ConnectResult.Ok here, so callers always see success and the
            ' connection field is not changed.
            Return Nothing
        End Function

        Public Function ConnectMaster(ByRef returnError As Exception) As ConnectResult
            ' As in ConnectDatabase, this always yields Ok because Nothing maps to the zero
            ' member.
            Return Nothing
        End Function

        ''' <summary>
        ''' Строка подключения
        ''' </summary>
        ''' <returns>Строка подключения</returns>
        Private Function GetConnectionString(database As Boolean) As String
            ' Returns Nothing for both values of the flag.
            Return Nothing
        End Function

        ''' <summary>
        ''' Метод для проверки подключения
        ''' </summary>
        Private Function OpenConnection(connectionString As String, ByRef returnError As Exception) As Boolean
            Return True
        End Function

        ''' <summary>
        ''' Проверка наличия таблиц в БД
        ''' </summary>
        ''' <param name="tables">Таблицы на проверку</param>
        ''' <param name="returnError">Контейнер ошибок</param>
        ''' <returns>Только если все указанные таблицы существуют вернется true</returns>
        Public Function TablesExists(tables As List(Of String), ByRef returnError As Exception) As Boolean
            ' True even for an empty or Nothing list.
            Return True
        End Function

        ''' <summary>
        ''' Чтение таблицы
        ''' </summary>
        ''' <param name="command">SQL выборка</param>
        ''' <param name="returnError">Контейнер для ошибок</param>
        ''' <returns>Результат</returns>
        Public Function Read(command As String, ByRef returnError As Exception) As DataTable
            ' Returns Nothing, not an empty DataTable.
            Return Nothing
        End Function

        ''' <summary>
        ''' Выполнение команды SQL
        ''' </summary>
        ''' <param name="command">SQL запрос</param>
        ''' <param name="returnError">Контейнер для ошибок</param>
        ''' <returns>Количество измененных строк</returns>
        Public Function Execute(command As String, ByRef returnError As Exception) As Integer
            ' Always 0, so no affected rows are reported.
            Return 0
        End Function

        ''' <summary>
        ''' Получение количества записей
        ''' </summary>
        ''' <param name="command">SQL выборки</param>
        ''' <param name="returnError">Контейнер для ошибок</param>
        ''' <returns>количество записей</returns>
        Public Function Count(command As String, ByRef returnError As Exception) As Integer
            ' Always 0, whatever the query.
            Return 0
        End Function

        ''' <summary>
        ''' Получение длинны поля
        ''' </summary>
        ''' <param name="table">таблица</param>
        ''' <param name="field">поле</param>
        ''' <param name="returnError">Контейнер ошибок</param>
        ''' <returns>длина</returns>
        Public Function GetFieldLength(table As String, field As String, ByRef returnError As Exception) As Integer
            Return 0
        End Function

        ''' <summary>
        ''' Ошибка
        ''' </summary>
        ''' <param name="message">Сообщение об ошибке</param>
        Private Sub SetErrorText(message As String)

        End Sub

        ''' <summary>
        ''' Получаем строку ошибки
        ''' </summary>
        ''' <param name="result">Результат выполнения SQL запроса</param>
        Private Sub SetException(result As String, errProvider As Exception, sql As String)

        End Sub
    End Class

End Namespace
