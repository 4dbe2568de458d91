Imports System.Globalization
Imports SOLROTIA.FrameWork.Common
Imports SOLROTIA.FrameWork.Common.SOLROTIATools

''' <summary>
''' Shows the About box with HTML composed by AboutHtml, prints a URL built by UrlBuilder and runs
''' the licence registration against the licence server stand-in (App.config points at it), then
''' checks, creates, lists, version-checks and drops a database on the SQL Server stand-in.
''' </summary>
Module Program

    ''' <summary>
    ''' The steps depend on their order: the server runs before License is built and until Register
    ''' has returned, and the database calls all share one address, login and database name, which
    ''' Drop removes before that server stops.
    ''' </summary>
    Sub Main()
        Dim url As New UrlBuilder("https", "www.vendor.example", 443)
        url.AddQuery("product", "MacroSheet").AddQuery("text", "Über & mehr")
        Console.WriteLine("URL: " & url.ToString())

        Dim server = LicenseServerStandIn.LicenseServer.Start(8089)
        ' The constructor registers online at once; a WebException or any answer other than
        ' "OK;type;remaining" with remaining of 0 or more leaves the licence unconfirmed.
        Dim lic As New License("SN-0001", "KEY-0001", "MacroSheet")
        ' Remaining keeps its start value of -1 when no valid answer came.
        Console.WriteLine($"Online registration: remaining {lic.Remaining} (below 0: not licensed)")

        Dim html = About.Html.StandardHtml(AboutHtml.StandardHtmlType.AgbGermany)
        html = About.Html.TextAdd(html, "Beispiel", "Dieser Text kommt von AboutHtml.TextAdd.", AboutHtml.Position.Beginn)
        html = About.Html.HtmlAdd(html, "<p><i>Ende</i></p>", AboutHtml.Position.End)
        About.Show("Common example", "Shows the Common part", "1.0.0", "(c) SOLROTIA", "SOLROTIA FrameWork", "", html, lic, Nothing, Nothing)

        ' False when the dialog is cancelled or its licence was not confirmed; True only after a
        ' confirmed licence is copied into lic, with the message in the given culture.
        Console.WriteLine("Register dialog confirmed: " & lic.Register(New CultureInfo("de"), Nothing))
        server.Stop()

        Dim sqlServer = SqlServerStandIn.SqlServer.Start(14330, "sa", "Example-1", IO.Path.Combine(IO.Path.GetTempPath(), "CommonExampleDatabases"))
        Dim returnError As Exception = Nothing
        Dim tool = Database.SolrotiaTool.JobList
        Console.WriteLine("Check: " & Database.Check("127.0.0.1,14330", "Example", False, "sa", "Example-1", tool, Database.Message.QuietDoNotCreate, returnError).ToString())
        Console.WriteLine("Create: " & Database.Create("127.0.0.1,14330", "Example", False, "sa", "Example-1", tool, returnError).ToString())
        Console.WriteLine("Databases: " & String.Join(", ", Database.GetList("127.0.0.1,14330", False, "sa", "Example-1", returnError)))
        Dim found As Version = Nothing
        ' The & operands are evaluated left to right, so found is printed as it is after
        ' IsVersionOk.
        Console.WriteLine("Version 1.0: " & Database.IsVersionOk("127.0.0.1,14330", "Example", False, "sa", "Example-1", tool, returnError, found, 1, 0).ToString() & $" (database has {found})")
        Console.WriteLine("Drop: " & Database.Drop("127.0.0.1,14330", "Example", False, "sa", "Example-1", returnError))
        sqlServer.Stop()
    End Sub

End Module
