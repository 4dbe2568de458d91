Imports System.Windows.Forms
Imports SOLROTIA.FrameWork.Common
Imports Xunit

''' <summary>
''' Checks that UrlBuilder joins scheme, host and port and escapes query values.
''' </summary>
Public Class UrlBuilderTests

    <Fact>
    Public Sub BuildsSchemeHostPortAndEncodedQueries()
        ' The value "a b&c" becomes "a+b%26c": the space turns into a plus, and the ampersand is
        ' escaped so it cannot split the query. The integer 5 is written as plain text.
        Dim url = New UrlBuilder("https", "example.org", 8443).AddQuery("q", "a b&c").AddQuery("n", 5).ToString()
        Assert.Equal("https://example.org:8443?q=a+b%26c&n=5", url)
        ' With only a host given, the builder uses http on port 80 and still writes the port.
        Assert.Equal("http://example.org:80", New UrlBuilder("example.org").ToString())
    End Sub

End Class

Public Class AboutTests

    <Fact>
    Public Sub ShowOpensTheAboutBoxWithTheValuesOwnedByTheCaller()
        Dim shown As SolrotiaAbout = Nothing
        Dim ownerSeen As Form = Nothing
        Using owner As New Form()
            ' The handler is queued before About.Show because Show blocks until the modal box
            ' closes. The handler records the form and its owner, then closes the form so Show can
            ' return.
            Answer(Sub(f)
                       shown = CType(f, SolrotiaAbout)
                       ownerSeen = f.Owner
                       f.Close()
                   End Sub)
            About.Show("Title", "Description", "1.2.3", "(c) 2026", "Product", "", "<html><body></body></html>", Nothing, Nothing, owner)
            ' This is checked inside the Using block, while the owner form still exists.
            Assert.Same(owner, ownerSeen)
        End Using
        Assert.Equal("Title", shown.lblTitel.Text)
        Assert.Equal("1.2.3", shown.lblVersion.Text)
        Assert.Equal("Description", shown.lblBeschreibung.Text)
        Assert.Equal("Product", shown.lblProdukt.Text)
        ' The company and mail labels are not among the arguments, so their texts come from the
        ' about box itself.
        Assert.Equal("SOLROTIA", shown.lblFirma.Text)
        Assert.Equal("support@vendor.example", shown.lblEMail.Text)
    End Sub

    <Fact>
    Public Sub StandardHtmlGivesADocumentForEachType()
        Dim agb = About.Html.StandardHtml(AboutHtml.StandardHtmlType.AgbAustria)
        Assert.Contains("<body><p><a href=""http://www.vendor.example/AGB.aspx"">", agb)
        Assert.EndsWith("</body></html>", agb)
        For Each type As AboutHtml.StandardHtmlType In [Enum].GetValues(GetType(AboutHtml.StandardHtmlType))
            ' The meta tag is removed first because it is not closed, and the XML parser would
            ' reject the markup. After that, every enum value must yield a document whose root is
            ' html.
            Dim doc = Xml.Linq.XDocument.Parse(About.Html.StandardHtml(type).Replace("<meta charset=""utf-8"">", ""))
            Assert.Equal("html", doc.Root.Name.LocalName)
        Next
    End Sub

    <Fact>
    Public Sub TextAndHtmlAreInsertedAtTheBeginningOrEndOfTheBody()
        Dim html = "<html><body class=""x""><p>old</p></body></html>"
        ' The heading goes into an h3 and the text into a p, both HTML-encoded. They are placed
        ' right after the opening body tag, which keeps its attributes.
        Assert.Equal("<html><body class=""x""><h3>A &amp; B</h3><p>1 &lt; 2</p><p>old</p></body></html>",
                     About.Html.TextAdd(html, "A & B", "1 < 2", AboutHtml.Position.Beginn))
        ' HtmlAdd inserts the markup unencoded, just before the closing body tag.
        Assert.Equal("<html><body class=""x""><p>old</p><hr></body></html>", About.Html.HtmlAdd(html, "<hr>", AboutHtml.Position.End))
        ' Given Nothing, HtmlAdd builds a new document with a body around the markup.
        Assert.Contains("<body><b>x</b></body>", About.Html.HtmlAdd(Nothing, "<b>x</b>", AboutHtml.Position.End))
    End Sub

End Class

Public Class LicenseTests
    Implements IDisposable

    Private ReadOnly _server As Net.HttpListener

    Public Sub New()
        ' StartLicenseServer also points the library's LicenseServer setting at this port. xUnit
        ' builds the class anew for each test, so each test gets its own server, which Dispose
        ' stops.
        _server = StartLicenseServer()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        _server.Stop()
    End Sub

    <Fact>
    Public Sub RegisteringOnlineIsRefusedByTheServer()
        Dim lic As New License("SN-1", "KEY-1", "APP")
        ' Against the refusing server the remaining count is negative, yet the given serial number
        ' and first key are still returned.
        Assert.True(lic.Remaining < 0)
        Assert.Equal("SN-1", lic.SN)
        Assert.Equal("KEY-1", lic.GetKey(1))
    End Sub

    <Fact>
    Public Sub RegisterWithTheDialogReturnsFalseWhenTheServerRefuses()
        Dim lic As New License("", "", "MacroSheet")
        Dim message As String = Nothing
        ' There are two handlers in turn. The first fills the registration form, tries to register
        ' online and confirms. The second reads the message box that follows and closes it.
        Answer(Sub(f)
                   Find(Of TextBox)(f, "txtSN").Text = "SN-2"
                   Find(Of TextBox)(f, "txtKey1").Text = "KEY-2"
                   Find(Of Button)(f, "cmdRegisterOnline").PerformClick()
                   Find(Of Button)(f, "cmdOK").PerformClick()
               End Sub,
               Sub(f)
                   message = MessageText(f)
                   f.Close()
               End Sub)
        Assert.False(lic.Register(New Globalization.CultureInfo("de"), Nothing))
        ' The German culture passed to Register selects the German wording.
        Assert.Contains("keine gültige Registrierung", message)
        ' The refused serial number is not kept.
        Assert.Equal("", lic.SN)
    End Sub

    <Fact>
    Public Sub CancelReturnsFalseWithoutAsking()
        Dim lic As New License("SN-3", "", "MacroSheet")
        ' Only one handler is queued, so Cancel must end the dialog without any further message
        ' box.
        Answer(Sub(f) Find(Of Button)(f, "cmdCancel").PerformClick())
        Assert.False(lic.Register(Nothing, New Form()))
    End Sub

End Class
