' The Auditing Graphs page as the site serves it on 127.0.0.1 (./site test starts it).
Public Class PageTests
    Implements IDisposable

    Const PageUrl = "http://127.0.0.1:8080/admin/passwordresetportal/auditing/graphs.aspx"
    ''' <summary>
    ''' xUnit creates a new instance for each test, so every Fact gets its own headless browser
    ''' already on the page. Dispose quits that browser.
    ''' </summary>
    Private ReadOnly _browser As ChromeDriver

    Public Sub New()
        Dim options As New ChromeOptions() With {.BinaryLocation = "/usr/bin/chromium"}
        options.AddArguments("--headless", "--no-sandbox", "--disable-gpu", "--disable-background-networking",
                             "--disable-component-update", "--disable-sync", "--no-first-run")
        _browser = New ChromeDriver(ChromeDriverService.CreateDefaultService("/usr/bin", "chromedriver"), options)
        _browser.Navigate().GoToUrl(PageUrl)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        _browser.Quit()
    End Sub

    ''' <summary>
    ''' Script results come back as strings, so numbers compare as text such as "29", and a null
    ''' result becomes an empty string.
    ''' </summary>
    Private Function Run(script As String) As String
        Return Convert.ToString(_browser.ExecuteScript(script))
    End Function

    <Fact>
    Public Async Function PageOpensWithItsControlsAndEveryFileItNames() As Task
        Using client As New HttpClient()
            Dim response = Await client.GetAsync(PageUrl)
            Assert.Equal(200, CInt(response.StatusCode))
            Dim html = Await response.Content.ReadAsStringAsync()
            Assert.Contains("Auditing Graphs", html)
            For Each id In {"Platform", "ActivityTypeComboBox", "Duration", "RefreshButton", "chart", "graphStyle"}
                Assert.Contains($"id=""{id}""", html)
            Next
            ' Collects each double-quoted src or href of script, link and img tags. Each one is
            ' HTML-decoded, resolved against the page URL and fetched, so a broken resource
            ' reference fails with its URL as the message.
            Dim files = Regex.Matches(html, "<(?:script|link|img)[^>]* (?:src|href)=""([^""]+)""")
            Assert.True(files.Count >= 9)
            For Each file As Match In files
                Dim url = New Uri(New Uri(PageUrl), Net.WebUtility.HtmlDecode(file.Groups(1).Value))
                Assert.True((Await client.GetAsync(url)).IsSuccessStatusCode, url.ToString())
            Next
        End Using
        Assert.Equal("29", Run("return $find('ActivityTypeComboBox').get_allItems().length"))
        ' The duration choices run from 6 to 36 months in steps of 6, and 12 is preselected.
        Assert.Equal("6,12,18,24,30,36", Run("return $('#Duration option').map(function () { return this.value }).get().join()"))
        Assert.Equal("12", Run("return $('#Duration').val()"))
    End Function

    <Fact>
    Public Sub PlatformChoiceFiltersTheActivityList()
        ' The fourth platform choice narrows the activity list to the nine values below. Choosing
        ' the first platform brings back all 29 options.
        _browser.FindElement(By.Id("Platform_3")).Click()
        Assert.Equal("All Activities|Email Sent|User Account Added|User Account Added to Security Group|User Account Bad Login Attempt|" &
                     "User Account Lockout|User Account Updated|User Account Deleted|User Removed From Security Group",
                     Run("return $('#ActivityTypeComboBox option').map(function () { return this.value }).get().join('|')"))
        _browser.FindElement(By.Id("Platform_0")).Click()
        Assert.Equal("29", Run("return $('#ActivityTypeComboBox option').length"))
    End Sub

    ' Chooses the filters, clicks Refresh and reads the chart's points, one a month.
    Private Function Refresh(platformIndex As Integer, activity As String, months As String) As String
        _browser.FindElement(By.Id("Platform_" & platformIndex)).Click()
        _browser.FindElement(By.CssSelector($"#ActivityTypeComboBox option[value='{activity}']")).Click()
        _browser.FindElement(By.CssSelector($"#Duration option[value='{months}']")).Click()
        ' Keeps the current chart element. The wait below reads the series only after the Refresh
        ' postback has replaced it, so the old chart's data is never read.
        Run("window.chartBefore = document.getElementById('chart')")
        _browser.FindElement(By.Id("RefreshButton")).Click()
        Dim wait As New WebDriverWait(_browser, TimeSpan.FromSeconds(30))
        ' The script returns nothing until the new chart exists, and WebDriverWait keeps polling
        ' for up to 30 seconds while the result is null.
        Return wait.Until(Function(b) _browser.ExecuteScript("var chart = $('#chart').data('kendoChart'); if ($('#chart')[0] != chartBefore && chart) return $.map(chart.options.series[0].data, function (point) { return point.Value }).join()"))
    End Function

    <Fact>
    Public Sub RefreshChartsTheAuditEventsOfEachMonth()
        ' Noon on the first of this month. Each shifted timestamp stays inside its intended month,
        ' so date_trunc files it there.
        Dim thisMonth = New Date(Today.Year, Today.Month, 1).AddHours(12)
        Using connection As New NpgsqlConnection("Host=127.0.0.1;Port=5433;Database=audit;Username=postgres")
            connection.Open()
            ' Emptying the table leaves the seven rows below as the only events the page counts.
            Call New NpgsqlCommand("TRUNCATE audit_event", connection).ExecuteNonQuery()
            For Each e In {(0, 2, "User Account Lockout"), (0, 2, "User Account Lockout"), (2, 2, "User Account Lockout"), (13, 2, "User Account Lockout"),
                           (0, 0, "User Account Lockout"), (0, 2, "Email Sent"), (5, 1, "Identification Failed")}
                Using command As New NpgsqlCommand("INSERT INTO audit_event VALUES (@time, @platform, @activity)", connection)
                    command.Parameters.AddWithValue("time", thisMonth.AddMonths(-e.Item1))
                    command.Parameters.AddWithValue("platform", e.Item2)
                    command.Parameters.AddWithValue("activity", e.Item3)
                    command.ExecuteNonQuery()
                End Using
            Next
        End Using
        ' Of the platform-2 lockouts, one is 2 months back and two are this month. The row 13
        ' months back falls outside the 12-month window, and the platform-0 lockout is filtered
        ' out.
        Assert.Equal("0,0,0,0,0,0,0,0,0,1,0,2", Refresh(3, "User Account Lockout", "12"))
        Assert.Equal(Today.ToString("MMM yyyy", Globalization.CultureInfo.InvariantCulture),
                     Run("var point = $('#chart').data('kendoChart').options.series[0].data.slice(-1)[0]; return point.MonthValue + ' ' + point.YearValue"))
        ' All platforms and activities over 6 months: one event 5 months back, one 2 months back
        ' and four this month.
        Assert.Equal("1,0,0,1,0,4", Refresh(0, "All Activities", "6"))
        ' No row has this activity, so every month falls back to zero.
        Assert.Equal("0,0,0,0,0,0", Refresh(2, "Verification Error", "6"))
    End Sub
End Class
