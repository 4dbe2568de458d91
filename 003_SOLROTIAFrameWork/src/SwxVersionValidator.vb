Public NotInheritable Class SwxVersionValidator

    Private Sub New()
    End Sub

    ''' <summary>
    ''' Gives the running SolidWorks' revision number ("33.1.0") in swxVersion and compares its
    ''' major revision with minimum and maximum. Alpha, beta and pre-release versions have a
    ''' negative second number ("23.-3.0"); within the range they are accepted as beta where
    ''' allowBeta is set, and otherwise count as smaller, since they come before the release.
    ''' </summary>
    Public Shared Function ValidateVersion(ByVal swApp As Object, ByVal minimum As SwxVersions, ByVal maximum As SwxVersions, ByVal allowBeta As Boolean, ByRef swxVersion As String) As VersionNumberValidationStates
        swxVersion = swApp.RevisionNumber()
        Dim parts As String() = swxVersion.Split("."c)
        Dim major As Integer = CInt(parts(0))
        If major < minimum Then Return VersionNumberValidationStates.IsSmallerVersion
        If major > maximum Then Return VersionNumberValidationStates.IsGreaterVersion
        If parts.Length > 1 AndAlso CInt(parts(1)) < 0 Then
            Return If(allowBeta, VersionNumberValidationStates.IsAcceptedBetaVersion, VersionNumberValidationStates.IsSmallerVersion)
        End If
        Return VersionNumberValidationStates.IsAcceptedVersion
    End Function

End Class
