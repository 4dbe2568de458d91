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
        Dim company As String = New ApplicationServices.AssemblyInfo(GetType(About).Assembly).CompanyName
        Using frm As New SolrotiaAbout(title, version, copyright, company, description, productname, trademark, infotextHtml)
            frm.ShowDialog(GetWindowFromOwner(owner))
        End Using
    End Sub

    ''' <summary>
    ''' Property to access the HTML helper to register custom HTML fragments.
    ''' </summary>
    Public Shared ReadOnly Property Html() As AboutHtml
        Get
            ' AboutHtml has a Friend constructor, so code outside this assembly can only reach it
            ' through this property.
            Return New AboutHtml()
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
        ' The resources name the page of each text: the AGB pages are linked on the home page,
        ' the empty body and None give a document without content.
        Select Case type
            Case StandardHtmlType.AgbGermany
                Return AgbDocument(My.Resources.AGB_de_HTML)
            Case StandardHtmlType.AgbAustria
                Return AgbDocument(My.Resources.AGB_at_HTML)
            Case StandardHtmlType.AgbSwitzerland
                Return AgbDocument(My.Resources.AGB_ch_HTML)
            Case StandardHtmlType.EmptyBopdy
                Return Document(My.Resources.Leer_HTML, "")
            Case Else
                Return Document("", "")
        End Select
    End Function

    Private Shared Function AgbDocument(ByVal page As String) As String
        Dim url As String = My.Application.goWebUrl & "/" & page
        Return Document(page, "<p><a href=""" & url & """>" & url & "</a></p>")
    End Function

    Private Shared Function Document(ByVal title As String, ByVal body As String) As String
        Return "<html><head><meta charset=""utf-8""><title>" & title & "</title></head><body>" & body & "</body></html>"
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
        Dim fragment As String = "<h3>" & Net.WebUtility.HtmlEncode(caption) & "</h3><p>" & Net.WebUtility.HtmlEncode(text) & "</p>"
        Return HtmlAdd(html, fragment, position)
    End Function

    ''' <summary>
    ''' Creates a new (valid) HTML text by adding a new html text to body to a 
    ''' given original html text. 
    ''' </summary>
    Public Function HtmlAdd( _
        ByVal html As String, _
        ByVal htmlInsidebBody As String, _
        ByVal position As Position) As String
        ' Text without a body becomes the body of a new document.
        If html Is Nothing OrElse html.IndexOf("<body", StringComparison.OrdinalIgnoreCase) < 0 OrElse html.IndexOf("</body>", StringComparison.OrdinalIgnoreCase) < 0 Then
            html = Document("", html)
        End If
        Dim index As Integer
        If position = Position.Beginn Then
            index = html.IndexOf(">"c, html.IndexOf("<body", StringComparison.OrdinalIgnoreCase)) + 1
        Else
            index = html.IndexOf("</body>", StringComparison.OrdinalIgnoreCase)
        End If
        Return html.Insert(index, htmlInsidebBody)
    End Function
End Class
