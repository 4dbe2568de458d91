' Loads a SolidWorks add-in into a running session and returns its object, accepting either a GUID
' or a ProgId. GetAddin checks whether the add-in is already active, and otherwise asks SolidWorks
' to load the DLL registered for it. Every lookup first goes through GetGuidFromProgId, and the
' DLL path comes from the class's InprocServer32 registry key.
Namespace SolidWorks

    ''' <summary>
    ''' bind and activate a specified addin of the currently running sldworks process
    ''' </summary>
    Public Class Addin

        ''' <summary>
        ''' The ByRef status is set to AddinAlreadyLoaded, RegistrationError or the load result;
        ''' Nothing is returned early only when no DLL path is found.
        ''' </summary>
        Public Shared Function GetAddin(ByVal addinGuidOrProgId As String, ByVal swApp As Object, Optional ByRef addinLoaded As LoadAddinError = LoadAddinError.Success) As Object
            Dim addinGuid As String = GetGuidFromProgId(addinGuidOrProgId)
            If IsAddinActive(addinGuidOrProgId, swApp) Then
                addinLoaded = LoadAddinError.AddinAlreadyLoaded
            Else
                Dim path As String = GetPathToAddinDll(addinGuidOrProgId)
                If path Is Nothing Then
                    addinLoaded = LoadAddinError.RegistrationError
                    Return Nothing
                End If
                ' The integer from LoadAddIn is cast onto the enum, so 0 becomes Success and 3
                ' becomes FileNotFound.
                addinLoaded = CType(swApp.LoadAddIn(path), LoadAddinError)
            End If
            Return swApp.GetAddInObject(addinGuid)
        End Function

        ''' <summary>
        ''' True where SolidWorks holds the add-in object.
        ''' </summary>
        Public Shared Function IsAddinActive(ByVal addinGuidOrProgId As String, ByVal swApp As Object) As Boolean
            Dim addinGuid As String = GetGuidFromProgId(addinGuidOrProgId)
            Return addinGuid IsNot Nothing AndAlso swApp.GetAddInObject(addinGuid) IsNot Nothing
        End Function

        ''' <summary>
        ''' The DLL registered for the add-in's class, or Nothing.
        ''' </summary>
        Public Shared Function GetPathToAddinDll(ByVal addinGuidOrProgId As String) As String
            Dim addinGuid As String = GetGuidFromProgId(addinGuidOrProgId)
            If addinGuid Is Nothing Then Return Nothing
            ' Braces are trimmed and added back, so "{G}" and "G" open the same key.
            Using key = Microsoft.Win32.Registry.ClassesRoot.OpenSubKey("CLSID\{" & addinGuid.Trim("{"c, "}"c) & "}\InprocServer32")
                If key Is Nothing Then Return Nothing
                Dim codeBase As String = key.GetValue("CodeBase")
                Return If(codeBase Is Nothing, key.GetValue(Nothing), New Uri(codeBase).LocalPath)
            End Using
        End Function

        ''' <summary>
        ''' A GUID stays itself; a ProgId gives the class GUID registered for it, or Nothing.
        ''' </summary>
        Public Shared Function GetGuidFromProgId(ByVal addinGuidOrProgId As String) As String
            ' TryParse accepts both braced and bare forms, so either is returned unchanged.
            If Guid.TryParse(addinGuidOrProgId, Nothing) Then Return addinGuidOrProgId
            Using key = Microsoft.Win32.Registry.ClassesRoot.OpenSubKey(addinGuidOrProgId & "\CLSID")
                ' The default value of the ProgId's CLSID subkey holds the class GUID.
                Return If(key Is Nothing, Nothing, key.GetValue(Nothing))
            End Using
        End Function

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
