' Stand-in for SolidWorks' published add-in interfaces (SolidWorks.Interop.swpublished).
Namespace SolidWorks.Interop.swpublished

    ''' <summary>
    ''' What SolidWorks calls on an add-in: ConnectToSW when it loads it, DisconnectFromSW when it
    ''' unloads it.
    ''' </summary>
    Public Interface SwAddin
        Function ConnectToSW(ByVal ThisSW As Object, ByVal Cookie As Integer) As Boolean
        Function DisconnectFromSW() As Boolean
    End Interface

    <AttributeUsage(AttributeTargets.Class)>
    Public Class SwAddinAttribute
        Inherits Attribute

        Public Property Description As String
        Public Property Title As String
        Public Property LoadAtStartup As Boolean
    End Class

End Namespace
