' Stand-in for the licence server, which can't be had here: a small HTTP listener on
' 127.0.0.1 that reads each registration request and always refuses it.
Imports System.Net

Public Module LicenseServer

    ''' <summary>
    ''' Starts listening on 127.0.0.1 at the given port; Stop on the listener ends it.
    ''' </summary>
    Public Function Start(ByVal port As Integer) As HttpListener
        Dim listener As New HttpListener()
        listener.Prefixes.Add($"http://127.0.0.1:{port}/")
        listener.Start()
        Dim worker As New Threading.Thread(Sub() Serve(listener)) With {.IsBackground = True}
        worker.Start()
        Return listener
    End Function

    Private Sub Serve(ByVal listener As HttpListener)
        Do While listener.IsListening
            Dim context As HttpListenerContext
            Try
                context = listener.GetContext()
            Catch ex As Exception
                Return
            End Try
            Using reader As New IO.StreamReader(context.Request.InputStream)
                Console.WriteLine("licence request refused: " & reader.ReadToEnd())
            End Using
            Dim body As Byte() = Text.Encoding.UTF8.GetBytes("REFUSED")
            context.Response.StatusCode = 403
            context.Response.OutputStream.Write(body, 0, body.Length)
            context.Response.Close()
        Loop
    End Sub

    Sub Main(ByVal args As String())
        Dim port As Integer = If(args.Length > 0, CInt(args(0)), 8089)
        Start(port)
        Console.WriteLine($"licence server stand-in on http://127.0.0.1:{port}/, refusing every request")
        Threading.Thread.Sleep(Threading.Timeout.Infinite)
    End Sub

End Module
