Namespace SolidWorks

    ''' <summary>
    ''' bind and activate a specified addin of the currently running sldworks process
    ''' </summary>
    Public Class Addin

        ''' <summary>
        ''' If addinLoaded is omitted, VB passes a temporary and the load result is lost, so pass a
        ''' variable to read it.
        ''' </summary>
        Public Shared Function GetAddin(ByVal addinGuidOrProgId As String, ByVal swApp As Object, Optional ByRef addinLoaded As LoadAddinError = LoadAddinError.Success) As Object
            Return Nothing
        End Function

        Public Shared Function IsAddinActive(ByVal addinGuidOrProgId As String, ByVal swApp As Object) As Boolean
            Return True
        End Function

        Public Shared Function GetPathToAddinDll(ByVal addinGuidOrProgId As String) As String
            Return Nothing
        End Function

        Public Shared Function GetGuidFromProgId(ByVal addinGuidOrProgId As String) As String
            Return Nothing
        End Function

        ''' <summary>
        ''' The numbers are the reported codes and are listed out of order. Keep each value when
        ''' editing.
        ''' </summary>
        Public Enum LoadAddinError
            AddinAlreadyLoaded = 2
            AddinNotLoaded = 1
            AddinsDisabled = 4
            FileNotFound = 3
            LicenseError = 7
            LoadConflict = 5
            RegistrationError = 6
            Success = 0
            UnknownError = -1
        End Enum

    End Class

End Namespace
