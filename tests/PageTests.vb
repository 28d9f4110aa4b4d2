Imports System.Globalization
Imports System.IO
Imports System.Net
Imports System.Net.Http
Imports System.Text.RegularExpressions
Imports Xunit

Public Class PageTests
    ''' <summary>
    ''' The dates here reach the page's hidden fields, not its text boxes.
    ''' </summary>
    Private Const Query As String = "?FrmDt=01/12/2026&ToDt=15/12/2026&Type=DeptWise&ddlValue=ALL"

    ''' <summary>Opens the page unsigned, signs in where it sends the browser, and returns the page it sends back to.</summary>
    Private Shared Function SignIn(client As HttpClient) As String
        ' Without a cookie, the page answers 302. The client does not follow redirects, so the
        ' status can be checked.
        Dim unsigned = client.GetAsync(PagePath & Query).Result
        Assert.Equal(HttpStatusCode.Found, unsigned.StatusCode)
        Dim signInUrl = unsigned.Headers.Location.OriginalString
        Assert.StartsWith("/SignIn.axd?ReturnUrl=", signInUrl)
        ' Adding a user name completes the sign-in. The cookie set here is kept by the client's
        ' CookieContainer for the next request.
        Dim back = client.GetAsync(signInUrl & "&user=alice").Result
        ' The way back must equal the page path and query exactly.
        Assert.Equal(PagePath & Query, back.Headers.Location.OriginalString)
        Dim page = client.GetAsync(back.Headers.Location.OriginalString).Result
        Assert.Equal(HttpStatusCode.OK, page.StatusCode)
        Return page.Content.ReadAsStringAsync().Result
    End Function

    <Fact>
    Public Sub UnsignedRequestSignsInAndGetsThePageWithItsDatesAndQuery()
        Using client = NewClient()
            Dim html = SignIn(client)
            Dim monthBack = Date.Today.AddMonths(-1).ToString("dd/MM/yyyy", CultureInfo.InvariantCulture)
            Dim today = Date.Today.ToString("dd/MM/yyyy", CultureInfo.InvariantCulture)
            ' The text boxes default to a month back and today, whatever dates the query carries.
            Assert.Matches("id=""txtDtFrom""[^>]* value=""" & monthBack & """", html)
            Assert.Matches("id=""txtDtTo""[^>]* value=""" & today & """", html)
            Assert.Contains("id=""hdnFromDt"" type=""hidden"" value=""01/12/2026""", html)
            Assert.Contains("id=""hdnToDt"" type=""hidden"" value=""15/12/2026""", html)
            Assert.Contains("id=""hdnddlvalue"" type=""hidden"" value=""ALL""", html)
            Assert.Contains("id='DivDeptAll'", html)
            ' The startup script must draw the all-departments chart before loading the list.
            Assert.Contains("loadDeptGraphAll();loadddl('Dept');", html)
        End Using
    End Sub

    <Fact>
    Public Sub PageHoldsTheMarkupSlicesWholeAndInOrder()
        Dim markup = File.ReadAllText(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "CRMAnalysisReportDept.aspx.txt"))
        ' Singleline lets the lazy match span lines, and it stops at the first closing tag.
        Dim pageScript = Regex.Match(markup, "<script type=""text/javascript"">.*?</script>", RegexOptions.Singleline).Value
        Using client = NewClient()
            Dim html = SignIn(client)
            Dim at = 0
            For Each piece In {"<script src=""../jqueryui/js/jquery-ui.min.js""", pageScript, "From : </td>", "id=""txtDtFrom""",
                               "id=""txtDtTo""", "id=""Divddltop""", "value=""Search"" onclick=""Search();""", "</table>", "id=""DivHome"""}
                ' Each search starts where the previous piece was found, so a piece that appears
                ' only earlier fails the order check.
                at = html.IndexOf(piece, at, StringComparison.Ordinal)
                Assert.True(at >= 0, "missing or out of order: " & piece)
            Next
        End Using
    End Sub

    <Fact>
    Public Sub SearchForADepartmentRefreshesThePanelAndRunsBothScriptsInOrder()
        Using client = NewClient()
            Dim html = SignIn(client)
            Dim form As New Dictionary(Of String, String)
            ' Every input, including the page's hidden state, is posted back. The regex needs name
            ' to come before value within a tag.
            For Each input As Match In Regex.Matches(html, "<input[^>]* name=""([^""]+)""[^>]*? value=""([^""]*)""")
                form(input.Groups(1).Value) = input.Groups(2).Value
            Next
            ' The capture drops the leading t of the first panel entry and keeps the panel's id.
            Dim panel = Regex.Match(html, "_updateControls\(\['t([^']+)'").Groups(1).Value
            ' The partial postback names the panel and the control that caused it, separated by
            ' "|".
            form("scrpt1") = panel & "|hdnbtnsearch"
            form("__EVENTTARGET") = "hdnbtnsearch"
            form("__ASYNCPOST") = "true"
            form("hdnddlvalue") = "IT"
            Dim request As New HttpRequestMessage(HttpMethod.Post, PagePath & Query) With {.Content = New FormUrlEncodedContent(form)}
            ' This header asks for a partial-page delta instead of the full page.
            request.Headers.Add("X-MicrosoftAjax", "Delta=true")
            Dim delta = client.SendAsync(request).Result.Content.ReadAsStringAsync().Result
            Assert.Contains("id='DivStatus'", delta)
            Assert.Contains("id='DivGroup'", delta)
            Dim ddl = delta.IndexOf("loadddl('Dept');", StringComparison.Ordinal)
            ' loadddl must appear, and LoadDeptGraph must come after it.
            Assert.True(ddl >= 0 AndAlso delta.IndexOf("LoadDeptGraph();", ddl, StringComparison.Ordinal) > ddl, delta)
        End Using
    End Sub
End Class
