Imports System.Linq.Expressions

Friend NotInheritable Class FWCommonLangResourceServices

    ''' <summary>
    ''' Reads the Language resource named by the property in propertyExp in the given culture and
    ''' formats it with args.
    ''' </summary>
    Public Shared Function GetResLang(Of T)(ByVal propertyExp As Expression(Of Func(Of T)), ByVal cultureInfo As Globalization.CultureInfo, ByVal ParamArray args() As Object) As String
        Dim name As String = CType(propertyExp.Body, MemberExpression).Member.Name
        Dim text As String = My.Resources.Language.ResourceManager.GetString(name, cultureInfo)
        If args Is Nothing OrElse args.Length = 0 Then Return text
        Return String.Format(cultureInfo, text, args)
    End Function

End Class
