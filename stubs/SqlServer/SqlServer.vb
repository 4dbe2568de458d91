' Stand-in for Microsoft SQL Server, which can't be had here: it listens on 127.0.0.1 and speaks
' enough of the TDS protocol for System.Data.SqlClient under Mono (pre-login without encryption,
' login with SQL authentication, SQL batches, sp_executesql with parameters, result sets, row
' counts and errors with SQL Server's numbers). Each database is an SQLite file in the data
' folder; only the T-SQL forms that SqlUtil sends are rewritten.
Imports System.Net
Imports System.Net.Sockets

Public Module SqlServer

    ''' <summary>
    ''' Listens on 127.0.0.1 at the port given; Stop on the listener ends it.
    ''' </summary>
    Public Function Start(ByVal port As Integer, ByVal user As String, ByVal password As String, ByVal dataFolder As String) As TcpListener
        IO.Directory.CreateDirectory(dataFolder)
        Dim listener As New TcpListener(IPAddress.Loopback, port)
        listener.Start()
        Dim worker As New Threading.Thread(Sub()
                                               Do
                                                   Dim client As TcpClient
                                                   Try
                                                       client = listener.AcceptTcpClient()
                                                   Catch ex As Exception
                                                       Return
                                                   End Try
                                                   Dim session As New TdsSession(client, user, password, dataFolder)
                                                   Call New Threading.Thread(AddressOf session.Run) With {.IsBackground = True}.Start()
                                               Loop
                                           End Sub) With {.IsBackground = True}
        worker.Start()
        Return listener
    End Function

    ''' <summary>
    ''' Arguments: port, user, password and data folder.
    ''' </summary>
    Sub Main(ByVal args As String())
        If args.Length < 3 Then
            Console.WriteLine("usage: SqlServer.exe port user password [data folder]")
            Return
        End If
        Dim folder As String = If(args.Length > 3, args(3), IO.Path.Combine(IO.Path.GetTempPath(), "SqlServerStandIn"))
        Start(CInt(args(0)), args(1), args(2), folder)
        Console.WriteLine($"SQL Server stand-in on 127.0.0.1,{args(0)}, databases in {folder}")
        Threading.Thread.Sleep(Threading.Timeout.Infinite)
    End Sub

End Module
