Imports Button = System.Windows.Forms.Button
Imports SOLROTIA.FrameWork.Common.SOLROTIATools
Imports SOLROTIA.FrameWork.Common.SOLROTIATools.Database
Imports Xunit

''' <summary>
''' Database as a caller uses it, against the SQL Server stand-in on a free port.
''' </summary>
Public Class DatabaseTests
    Implements IDisposable

    Private Const User As String = "sa"
    Private Const Password As String = "Secret-1"
    ''' <summary>
    ''' Each test instance gets a unique temporary folder for the server's files, and Dispose
    ''' deletes it with all its contents.
    ''' </summary>
    Private ReadOnly _folder As String = IO.Path.Combine(IO.Path.GetTempPath(), "sqltest-" & Guid.NewGuid().ToString("N"))
    Private ReadOnly _listener As Net.Sockets.TcpListener
    Private ReadOnly _server As String
    Private _error As Exception

    Public Sub New()
        ' Port 0 lets the system choose a free port, and the actual port is read back from the
        ' listener.
        _listener = SqlServerStandIn.SqlServer.Start(0, User, Password, _folder)
        ' The "host,port" comma form is how SQL Server connection strings name a port.
        _server = "127.0.0.1," & CType(_listener.LocalEndpoint, Net.IPEndPoint).Port
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        _listener.Stop()
        IO.Directory.Delete(_folder, True)
    End Sub

    ''' <summary>
    ''' _error is cleared before each call, so an assertion sees only the error of the call it
    ''' checks.
    ''' </summary>
    Private Function CheckDb(database As String, tool As SolrotiaTool, message As Message) As Result
        _error = Nothing
        Return Check(_server, database, False, User, Password, tool, message, _error)
    End Function

    ''' <summary>
    ''' found is ByRef, so the caller receives the version read from the fixed database Plant.
    ''' </summary>
    Private Function VersionOf(tool As SolrotiaTool, major As Integer, minor As Integer, Optional ByRef found As Version = Nothing) As VersionOkEnum
        _error = Nothing
        Return IsVersionOk(_server, "Plant", False, User, Password, tool, _error, found, major, minor)
    End Function

    <Fact>
    Public Sub CheckReportsMissingDatabaseAndTablesAndCreatesThemWhenAllowed()
        ' QuietDoNotCreate only reports. The first call finds no database, QuietCreate then
        ' creates it with the JobList tables, and the third call confirms them without creating
        ' anything.
        Assert.Equal(Result.DatabaseNotExists, CheckDb("Plant", SolrotiaTool.JobList, Message.QuietDoNotCreate))
        Assert.Equal(Result.Ok, CheckDb("Plant", SolrotiaTool.JobList, Message.QuietCreate))
        Assert.Equal(Result.Ok, CheckDb("Plant", SolrotiaTool.JobList, Message.QuietDoNotCreate))
        ' The database exists now but lacks the Swood tables, and that is reported as a separate
        ' result.
        Assert.Equal(Result.TablesNotExists, CheckDb("Plant", SolrotiaTool.Swood, Message.QuietDoNotCreate))
    End Sub

    <Fact>
    Public Sub CheckWithMessageAsksBeforeItCreates()
        Dim asked As String = Nothing
        ' Answering No to the prompt leaves the database uncreated.
        Answer(Sub(f)
                   asked = MessageText(f)
                   Find(Of Button)(f, "No").PerformClick()
               End Sub)
        Assert.Equal(Result.DatabaseNotExists, CheckDb("Plant", SolrotiaTool.JobList, Message.WithMessage))
        Assert.Equal("Die angegebene Datenbank existiert nicht!", asked)
        ' This run raises two prompts in turn. Both are answered Yes, after which the check
        ' passes.
        Answer(Sub(f) Find(Of Button)(f, "Yes").PerformClick(), Sub(f) Find(Of Button)(f, "Yes").PerformClick())
        Assert.Equal(Result.Ok, CheckDb("Plant", SolrotiaTool.JobList, Message.WithMessage))
    End Sub

    <Fact>
    Public Sub CreateListAndDrop()
        Assert.Equal(Result.Ok, Create(_server, "Plant", False, User, Password, SolrotiaTool.All, _error))
        ' GetList returns the server's databases, master included.
        Assert.Equal({"master", "Plant"}, GetList(_server, False, User, Password, _error))
        ' Creating with All also made the BomViewer tables.
        Assert.Equal(Result.Ok, CheckDb("Plant", SolrotiaTool.BomViewer, Message.QuietDoNotCreate))
        Assert.True(Drop(_server, "Plant", False, User, Password, _error))
        Assert.Equal({"master"}, GetList(_server, False, User, Password, _error))
        ' A second drop fails and leaves the server's SqlException in _error, whose Number is
        ' checked next.
        Assert.False(Drop(_server, "Plant", False, User, Password, _error))
        Assert.Equal(3701, CType(_error, SqlClient.SqlException).Number)
    End Sub

    <Fact>
    Public Sub IsVersionOkComparesTheToolsTableVersion()
        ' Only the JobList and Swood tables exist, so BomViewer has no version to read and yields
        ' Error.
        Create(_server, "Plant", False, User, Password, SolrotiaTool.JobList Or SolrotiaTool.Swood, _error)
        Dim found As Version = Nothing
        ' The stored JobList version, 1.0.0, equals the requested 1.0. Asking for 0.9 instead
        ' reports the database as higher, while Swood lies below the requested 1.2.
        Assert.Equal(VersionOkEnum.Ok, VersionOf(SolrotiaTool.JobList, 1, 0, found))
        Assert.Equal(New Version(1, 0, 0), found)
        Assert.Equal(VersionOkEnum.DbIsLower, VersionOf(SolrotiaTool.Swood, 1, 2))
        Assert.Equal(VersionOkEnum.DbIsHigher, VersionOf(SolrotiaTool.JobList, 0, 9))
        Assert.Equal(VersionOkEnum.Error, VersionOf(SolrotiaTool.BomViewer, 1, 0))
        ' Combined flags name more than one tool. The call returns Error and sets a message rather
        ' than throwing.
        Assert.Equal(VersionOkEnum.Error, VersionOf(SolrotiaTool.JobList Or SolrotiaTool.Swood, 1, 0))
        Assert.Equal("Sie können nicht mehr als eine Steuerdatei angeben.", _error.Message)
        Assert.Equal(VersionOkEnum.Error, VersionOf(SolrotiaTool.All, 1, 0))
        ' A negative major version is refused with Error as well.
        Assert.Equal(VersionOkEnum.Error, VersionOf(SolrotiaTool.JobList, -1, 0))
    End Sub

    <Fact>
    Public Sub EmptyNamesWrongLoginAndSilentServersAreRefused()
        ' An empty server name fails before any connection is tried, and the reason is put in
        ' _error.
        Assert.Equal(Result.ConnectionFailed, Check("", "Plant", False, User, Password, SolrotiaTool.All, Message.QuietCreate, _error))
        Assert.Equal("Bitte geben Sie eine Server-Angabe an!", _error.Message)
        ' A blank database name counts as a missing database, not as a failed connection.
        Assert.Equal(Result.DatabaseNotExists, Check(_server, " ", False, User, Password, SolrotiaTool.All, Message.QuietCreate, _error))
        Assert.Equal(Result.ConnectionFailed, Check(_server, "Plant", False, User, "wrong", SolrotiaTool.All, Message.QuietCreate, _error))
        ' A wrong password reaches the server and comes back as a SqlException whose Number is
        ' checked.
        Assert.Equal(18456, CType(_error, SqlClient.SqlException).Number)
        ' A free port is found and released again, so nothing listens there and the check must
        ' fail to connect.
        Dim silent As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        silent.Start()
        Dim port = CType(silent.LocalEndpoint, Net.IPEndPoint).Port
        silent.Stop()
        Assert.Equal(Result.ConnectionFailed, Check("127.0.0.1," & port, "Plant", False, User, Password, SolrotiaTool.All, Message.QuietCreate, _error))
    End Sub

End Class
