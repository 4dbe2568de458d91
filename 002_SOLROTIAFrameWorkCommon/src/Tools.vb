Imports System.Reflection
Imports System.Resources

Friend Module Tools

    ''' <summary>
    ''' The neutral language of this assembly's resources, or the current UI culture where none is
    ''' declared.
    ''' </summary>
    Public Function CultureInfoFromExecutingAssembly() As Globalization.CultureInfo
        Dim neutral = Assembly.GetExecutingAssembly().GetCustomAttribute(Of NeutralResourcesLanguageAttribute)()
        If neutral Is Nothing Then Return Threading.Thread.CurrentThread.CurrentUICulture
        Return New Globalization.CultureInfo(neutral.CultureName)
    End Function

End Module
