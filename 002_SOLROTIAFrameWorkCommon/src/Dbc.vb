''' <summary>
''' Design-by-contract checks; each throws when its contract fails.
''' </summary>
Friend Module Dbc

    Public Sub DbcAssertArgumentNotNull(ByVal argument As Object, ByVal argumentName As String)
        If argument Is Nothing Then
            Throw New ArgumentNullException(argumentName)
        End If
    End Sub

    Public Sub DbcAssert(ByVal condition As Boolean, ByVal message As String)
        If Not condition Then
            Throw New InvalidOperationException(message)
        End If
    End Sub

End Module
