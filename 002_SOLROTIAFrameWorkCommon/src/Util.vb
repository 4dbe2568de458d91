' Forwards language-resource lookups to FWCommonLangResourceServices, and turns an owner given as
' a window, control or raw handle into an IWin32Window.
Imports System.Linq.Expressions

Module Util

#Region "Resources"

#Region "Language Resource"

    Public Function GetResLang(Of T)(ByVal propertyExp As Expression(Of Func(Of T)), ByVal cultureInfo As System.Globalization.CultureInfo, ByVal ParamArray args() As Object) As String
        Return FWCommonLangResourceServices.GetResLang(propertyExp, cultureInfo, args)
    End Function

#End Region


#End Region

#Region "Form"

    Public Function GetWindowFromOwner(ByVal owner As Object) As IWin32Window
        ' An owner that is already an IWin32Window is returned unchanged.
        If TypeOf owner Is IWin32Window Then
            Return CType(owner, IWin32Window)
        End If
        ' Nothing or any other type leaves the handle at IntPtr.Zero, which is still wrapped.
        Dim handle As IntPtr = IntPtr.Zero
        If TypeOf owner Is Control Then
            handle = CType(owner, System.Windows.Forms.Control).Handle
        ElseIf TypeOf owner Is IntPtr Then
            handle = CType(owner, IntPtr)
        End If
        Return New WindowWrapper(handle)
    End Function
#End Region

End Module
