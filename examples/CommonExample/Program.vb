Imports System.Globalization
Imports SOLROTIA.FrameWork.Common

''' <summary>
''' Shows the About box with HTML composed by AboutHtml, prints a URL built by UrlBuilder and runs
''' the licence registration against the licence server stand-in (App.config points at it).
''' </summary>
Module Program

    Sub Main()
        Dim url As New UrlBuilder("https", "www.vendor.example", 443)
        url.AddQuery("product", "MacroSheet").AddQuery("text", "Über & mehr")
        Console.WriteLine("URL: " & url.ToString())

        Dim server = LicenseServerStandIn.LicenseServer.Start(8089)
        Dim lic As New License("SN-0001", "KEY-0001", "MacroSheet")
        Console.WriteLine($"Online registration: remaining {lic.Remaining} (below 0: not licensed)")

        Dim html = About.Html.StandardHtml(AboutHtml.StandardHtmlType.AgbGermany)
        html = About.Html.TextAdd(html, "Beispiel", "Dieser Text kommt von AboutHtml.TextAdd.", AboutHtml.Position.Beginn)
        html = About.Html.HtmlAdd(html, "<p><i>Ende</i></p>", AboutHtml.Position.End)
        About.Show("Common example", "Shows the Common part", "1.0.0", "(c) SOLROTIA", "SOLROTIA FrameWork", "", html, lic, Nothing, Nothing)

        Console.WriteLine("Register dialog confirmed: " & lic.Register(New CultureInfo("de"), Nothing))
        server.Stop()
    End Sub

End Module
