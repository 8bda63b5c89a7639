' Runs against the site that ./start serves, posting the form back as a browser does.
Public Class MilestoneTradeFinanceViewTests
    ''' <summary>
    ''' Drives the page over HTTP as a browser would, and checks the results by scraping the
    ''' returned HTML. Fetch loads the page with a query string. Post sends back the hidden state
    ''' fields from an earlier response, fixed default boxes, and any name/value pairs given. Search
    ''' fetches a fresh page and posts it with the Search button. The expected dates and row counts
    ''' depend on the rows the site's data holds.
    ''' </summary>
    Private Const Url As String = "http://127.0.0.1:8080/MilestoneTradeFinanceView.aspx"
    Private Shared ReadOnly Client As New HttpClient()

    Private Shared Function Fetch(ByVal query As String) As String
        Return Client.GetStringAsync(Url & query).Result
    End Function

    ' The value of an input, by id or by name; "" when it has none.
    Private Shared Function Value(ByVal page As String, ByVal name As String) As String
        ' The two alternatives cover value-before-name and id-before-value attribute order; only
        ' one group captures, so joining both gives the match, or "" when nothing matches.
        Dim pMatch = Regex.Match(page, "value=""([^""]*)"" name=""" & name & """|id=""" & name & """ value=""([^""]*)""")
        Return pMatch.Groups(1).Value & pMatch.Groups(2).Value
    End Function

    Private Shared Function Dates(ByVal page As String) As String()
        ' Captures the date text of a cell when it is followed by a space, e.g. "<td>11/9/2026 "
        ' gives "11/9/2026".
        Return Regex.Matches(page, "<td>(\d+/\d+/\d{4}) ").Select(Function(m) m.Groups(1).Value).ToArray()
    End Function

    ' Posts the page back with its state, the range 1/11/2026 to 31/1/2027 and no filter but for the given name/value pairs.
    Private Shared Function Post(ByVal page As String, ByVal ParamArray fields As String()) As String
        Dim pForm As New Dictionary(Of String, String) From {
            {"__VIEWSTATE", Value(page, "__VIEWSTATE")}, {"__EVENTVALIDATION", Value(page, "__EVENTVALIDATION")},
            {"uxSystemID", ""}, {"uxProduct", "0"}, {"uxFromDate", "1/11/2026"}, {"uxToDate", "31/1/2027"}}
        ' Fields go in name, value pairs; a pair replaces a default, so "uxProduct", "LC"
        ' overrides "0".
        For i = 0 To fields.Length - 1 Step 2
            pForm(fields(i)) = fields(i + 1)
        Next
        Return Client.PostAsync(Url, New FormUrlEncodedContent(pForm)).Result.Content.ReadAsStringAsync().Result
    End Function

    Private Shared Function Search(ByVal ParamArray fields As String()) As String
        ' The button pair comes first, so the caller's fields are added after it.
        Return Post(Fetch(""), {"uxSearch", "Search"}.Concat(fields).ToArray())
    End Function

    <Fact>
    Public Sub MonthLinkFillsThreeCalendarMonths()
        ' "11s2026" expects the three months from November: 1/11/2026 to 31/1/2027.
        Dim pPage = Fetch("?x=11s2026")
        Assert.Equal("1/11/2026", Value(pPage, "uxFromDate"))
        Assert.Equal("31/1/2027", Value(pPage, "uxToDate"))
    End Sub

    <Fact>
    Public Sub SearchNarrowsBySystemIdAndProduct()
        Assert.Equal({"11/1/2026", "11/9/2026", "11/27/2026"}, Dates(Search("uxSystemID", "101", "uxProduct", "LC")))
    End Sub

    <Fact>
    Public Sub PagingShowsTheSecondPage()
        Dim pFirst = Search()
        Assert.Equal(10, Dates(pFirst).Length)
        ' A grid postback with the argument "Page$2" asks for the second page of results.
        Dim pSecond = Post(pFirst, "__EVENTTARGET", "uxMilestoneTradeGrid", "__EVENTARGUMENT", "Page$2")
        Assert.Equal({"1/6/2027", "1/15/2027", "1/31/2027"}, Dates(pSecond))
    End Sub

    <Fact>
    Public Sub ClearEmptiesTheBoxesAndTheFilter()
        ' The filter is posted again with Clear, so any empty boxes come from Clear itself.
        Dim pPage = Post(Search("uxSystemID", "101", "uxProduct", "LC"), "uxSystemID", "101", "uxProduct", "LC", "uxClear", "Clear")
        Assert.Equal("", Value(pPage, "uxSystemID") & Value(pPage, "uxFromDate") & Value(pPage, "uxToDate"))
        Assert.Contains("<option selected=""selected"" value=""0"">", pPage)
        Assert.Empty(Dates(pPage))
        Assert.DoesNotContain("alert(", pPage)
    End Sub

    <Theory>
    <InlineData("", "31/1/2027", "Enter From Date")>
    <InlineData("1/11/2026", "31/10/2026", "To Date should be greater  than From Date")>
    <InlineData("2026-11-01", "31/1/2027", "Enter From Date in proper  format(DD/MM/YYYY)")>
    <InlineData("1/1/2020", "31/1/2020", "Record does not exists.")>
    Public Sub SearchShowsWhyItFindsNothing(ByVal fromDate As String, ByVal toDate As String, ByVal message As String)
        Dim pPage = Search("uxFromDate", fromDate, "uxToDate", toDate)
        Assert.Contains("alert(""" & message & """)", pPage)
        Assert.Empty(Dates(pPage))
    End Sub

    <Fact>
    Public Sub LinkNotMonthSYearShowsItsErrorAndLeavesTheBoxesEmpty()
        ' A query not in the month-s-year form.
        Dim pPage = Fetch("?x=November")
        Assert.Contains("alert(", pPage)
        Assert.Equal("", Value(pPage, "uxFromDate") & Value(pPage, "uxToDate"))
    End Sub
End Class
