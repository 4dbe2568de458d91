Imports System.ComponentModel


Public Class About

    ''' <summary>
    ''' Shows or creates a standard About box dialog.
    ''' </summary>
    Public Overloads Shared Sub Show(ByVal title As String, _
                              ByVal description As String, _
                              ByVal version As String, _
                              ByVal copyright As String, _
                              ByVal productname As String, _
                              ByVal trademark As String, _
                              ByVal infotextHtml As String, _
                              ByVal license As License, _
                              ByVal cultureInfo As System.Globalization.CultureInfo, _
                              ByVal owner As Object)

    End Sub

    ''' <summary>
    ''' Property to access the HTML helper to register custom HTML fragments.
    ''' </summary>
    Public Shared ReadOnly Property Html() As AboutHtml
        Get
            ' AboutHtml has a Friend constructor, so code outside this assembly can only reach it
            ' through this property. The property currently yields Nothing, so callers must check
            ' for Nothing before calling its members.
            Return Nothing
        End Get
    End Property
End Class

''' <summary>
''' This Provides basic string operations for the insert of
''' custom text to the Html based info text.
''' </summary>
<EditorBrowsable(EditorBrowsableState.Never), _
 Browsable(False)> _
Public NotInheritable Class AboutHtml

    ''' <summary>
    ''' Denotes the standard text types.
    ''' </summary>
    Public Enum StandardHtmlType

        ''' <summary>No standard text.</summary>
        None

        ''' <summary>An emty HTML document body.</summary>
        EmptyBopdy

        ''' <summary>The standard text for Germany.</summary>
        AgbGermany

        ''' <summary>The standard text for Austria.</summary>
        AgbAustria

        ''' <summary>The standard text for Switzerland.</summary>
        AgbSwitzerland

    End Enum

    ''' <summary>
    ''' Denotes the position, where text will be inserted.
    ''' </summary>
    Public Enum Position

        ''' <summary>The inserted html snippet is placed at the beginning.</summary>
        Beginn

        ''' <summary>The inserted html snippet is placed at the end.</summary>
        [End]

    End Enum

    ''' <summary>Creates a new instance of the <see cref="AboutHtml"/> class.</summary>
    Friend Sub New()

    End Sub


    ''' <summary>
    ''' Returns the HTML for the passed <see cref="StandardHtmlType"/>. 
    ''' </summary>
    Public Function StandardHtml( _
        ByVal type As StandardHtmlType) As String
        ' Yields Nothing for every StandardHtmlType value, including None, so callers must handle
        ' a Nothing result.
        Return Nothing
    End Function
    ''' <summary>
    ''' Creates a new valid HTML text by adding a new caption and given text to a 
    ''' given original HTML text.
    ''' </summary>
    Public Function TextAdd( _
        ByVal html As String, _
        ByVal caption As String, _
        ByVal text As String, _
        ByVal position As Position) As String
        ' Yields Nothing whatever html, caption, text and position are passed, so the result
        ' cannot replace the original document without a Nothing check.
        Return Nothing
    End Function

    ''' <summary>
    ''' Creates a new (valid) HTML text by adding a new html text to body to a 
    ''' given original html text. 
    ''' </summary>
    Public Function HtmlAdd( _
        ByVal html As String, _
        ByVal htmlInsidebBody As String, _
        ByVal position As Position) As String
        ' Yields Nothing whatever html, htmlInsidebBody and position are passed; callers should
        ' keep the original html when the result is Nothing.
        Return Nothing
    End Function
End Class
