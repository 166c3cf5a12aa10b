''' <summary>The site's start: admin login against the licence check, the main menu, and log off.</summary>
Public Class SiteTests

    <Fact>
    Public Sub WrongPasswordIsRefused()
        ' The licence message must be absent, so a refused login never reaches the licence check.
        Dim w = Web.Login("Admin", "nope")
        Assert.Contains("Invalid Login Details", w.Html)
        Assert.DoesNotContain("Please Update your license key", w.Html)
    End Sub

    <Fact>
    Public Sub AdminPagesWithoutASessionGoHome()
        ' A new client carries no session cookie.
        Dim w As New Web
        w.Get("Roles.aspx")
        Assert.EndsWith("/Home.aspx", w.Url)
        Assert.Contains("not logged in", w.Html)
    End Sub

    <Fact>
    Public Sub AdminIsRefusedTheLicenceButReachesTheMenuAndLogsOff()
        Dim w = Web.Admin()
        Assert.Contains("Please Update your license key", w.Html)
        ' The licence message above must not be hidden.
        Assert.DoesNotContain("display:none", w.Html)
        Assert.EndsWith("/Default.aspx", w.Url)
        w.Get("Main.aspx")
        Assert.Contains("src=""Home.aspx""", w.Html)
        ' osm posts the menu choice, and the main page answers by pointing its frame at that page.
        w.Post("osm", "Companies")
        Assert.Contains("src=""Companies.aspx""", w.Html)
        w.Post("osm", "DailyReports")
        Assert.Contains("src=""GenerateReport.aspx?ReportType=DailyReports""", w.Html)
        w.Get("Home.aspx")
        Assert.DoesNotContain("not logged in", w.Html)
        w.Get("Main.aspx")
        ' Log off runs as the lnkLogOff postback, after which Home again reports not logged in.
        w.Post("__EVENTTARGET", "lnkLogOff")
        Assert.EndsWith("/Default.aspx", w.Url)
        w.Get("Home.aspx")
        Assert.Contains("not logged in", w.Html)
    End Sub

End Class
