''' <summary>
''' Hands addresses to the programs the system has registered for them.
''' </summary>
Friend Module Apps

    ''' <summary>
    ''' Opens the system's mail program with the given mailto address.
    ''' </summary>
    Public Sub gf_Mail(ByVal mailTo As String)
        Process.Start(mailTo)?.Dispose()
    End Sub

    ''' <summary>
    ''' Opens the given address in the system's browser; False when that fails.
    ''' </summary>
    Public Function gf_WWWUrlAufrufen(ByVal url As String) As Boolean
        Try
            Process.Start(url)?.Dispose()
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

End Module
