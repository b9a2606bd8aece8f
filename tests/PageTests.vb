''' <summary>
''' Uses the site that ./run.sh test serves, posting its forms back as a browser does, against db/schema.sql's samples.
''' </summary>
Public Class PageTests
    Private Const PageUrl As String = "IP/CanteenBillPatientWise.aspx"
    ''' <summary>
    ''' The cookie container carries the session between requests, and redirects are not followed,
    ''' so each test reads the Location headers itself.
    ''' </summary>
    Private ReadOnly _client As New HttpClient(New HttpClientHandler With {.CookieContainer = New CookieContainer, .AllowAutoRedirect = False}) With {.BaseAddress = New Uri("http://127.0.0.1:8080/")}

    Private Function GetPage(ByVal url As String) As HttpResponseMessage
        Return _client.GetAsync(url).Result
    End Function

    Private Shared Function Text(ByVal response As HttpResponseMessage) As String
        Return response.Content.ReadAsStringAsync().Result
    End Function

    ''' <summary>Posts html's form back to url with its hidden and text inputs and the given name, value pairs.</summary>
    Private Function PostBack(ByVal url As String, ByVal html As String, ByVal ParamArray inputs() As String) As HttpResponseMessage
        Dim fields As New Dictionary(Of String, String)
        ' Only hidden and text inputs are scraped, including the page's view state fields that a
        ' postback needs; buttons are skipped, so the button to press is passed in inputs.
        For Each tag As Match In Regex.Matches(html, "<input[^>]*type=""(hidden|text)""[^>]*>")
            ' A later input with the same name overwrites an earlier one, and a tag with no value
            ' attribute gives "".
            fields(Regex.Match(tag.Value, "name=""([^""]+)""").Groups(1).Value) = WebUtility.HtmlDecode(Regex.Match(tag.Value, "value=""([^""]*)""").Groups(1).Value)
        Next
        ' inputs alternates name and value, so it needs an even length; each pair replaces any
        ' scraped field of that name.
        For i As Integer = 0 To inputs.Length - 1 Step 2
            fields(inputs(i)) = inputs(i + 1)
        Next
        Return _client.PostAsync(url, New FormUrlEncodedContent(fields)).Result
    End Function

    ''' <summary>Opens the bill page through the sign-in with a hospital code and returns it.</summary>
    Private Function SignIn() As String
        ' The first request is redirected to the sign-in with the page as ReturnUrl, and after
        ' signing in the second redirect leads back to the bill page.
        Dim loginUrl As String = GetPage(PageUrl).Headers.Location.OriginalString
        Dim signedIn As HttpResponseMessage = PostBack(loginUrl, Text(GetPage(loginUrl)), "txtHoCode", "H01", "btSignIn", "Sign in")
        Return Text(GetPage(signedIn.Headers.Location.OriginalString))
    End Function

    ''' <summary>Loads a patient number on the bill page html and returns the answer.</summary>
    Private Function Load(ByVal html As String, ByVal ptNo As String) As String
        Return Text(PostBack(PageUrl, html, "txtPatient", ptNo, "btLoad", "LoadData"))
    End Function

    Private Shared Function Value(ByVal html As String, ByVal id As String) As String
        ' The id has to come before value in the same tag; if either is missing, the result is "".
        Return Regex.Match(html, "id=""" & id & """[^>]*?value=""([^""]*)""").Groups(1).Value
    End Function

    Private Shared Function Cells(ByVal html As String) As String()
        ' Gives each cell's trimmed text in page order; a cell that holds nested tags does not
        ' match.
        Return Regex.Matches(html, "<td[^>]*>\s*([^<]*?)\s*</td>").Select(Function(m) m.Groups(1).Value).ToArray()
    End Function

    <Fact>
    Public Sub OpensBehindTheSessionCheck()
        ' The raw path is URL-encoded, so its slashes appear as %2f.
        Assert.Equal("/Login.aspx?ReturnUrl=%2fIP%2fCanteenBillPatientWise.aspx", GetPage(PageUrl).Headers.Location.OriginalString)
        Assert.Contains("id=""txtPatient""", SignIn())
    End Sub

    <Fact>
    Public Sub LoadsThePatientsBill()
        Dim html As String = Load(SignIn(), "1")
        Assert.Equal({"0000000001", "Ravi Kumar", "Male", "34 Yrs,2 Months,5 Days", "B-101"},
                     {Value(html, "txtPatient"), Value(html, "txtPatName"), Value(html, "txtGender"), Value(html, "txtAge"), Value(html, "txtBed")})
        Dim rows As String() = Cells(html)
        ' 12 rows of 6 cells make 72 cells; Skip(6) checks cells 7 to 12, and Skip(66) checks the
        ' last six, cells 67 to 72.
        Assert.Equal(12 * 6, rows.Length)
        ' Day(-2) and Day(-1) tie the expected dates to the day of the run, so the sample bills
        ' must fall two days and one day before today.
        Assert.Equal({Day(-2), "CM0001", "Item 2", "2", "20.50", "41.00"}, rows.Skip(6).Take(6))
        Assert.Equal({Day(-1), "CM0002", "Item 6", "6", "60.50", "363.00"}, rows.Skip(66))
    End Sub

    <Fact>
    Public Sub LoadWarnsOfWhatItCannotShow()
        Dim page As String = SignIn()
        ' Loaded after a patient with bills, neither leaves that patient's details, rows or admission to print.
        Dim unknown As String = Load(Load(page, "1"), "99")
        Assert.Contains("ShowError('Warning','No such patient number');", unknown)
        Assert.Equal({"", "", "", ""}, {Value(unknown, "txtPatient"), Value(unknown, "txtPatName"), Value(unknown, "hdIpno"), String.Concat(Cells(unknown))})
        Dim discharged As String = Load(Load(page, "1"), "3")
        Assert.Contains("ShowError('Info','No data found');", discharged)
        Assert.Equal({"", "", ""}, {Value(discharged, "txtPatName"), Value(discharged, "hdIpno"), String.Concat(Cells(discharged))})
        ' The earlier load cleared hdIpno, so print sends an empty IpNo.
        Assert.Equal("/IP/dietPendingReport.aspx?IpNo=", PostBack(PageUrl, discharged, "btnPrint", "Print [Alt+P]").Headers.Location.OriginalString)
        ' Loaded after a patient with bills, a patient with none leaves no rows.
        Dim noBills As String = Load(Load(page, "1"), "2")
        Assert.Contains("ShowError('Info','No data found');", noBills)
        Assert.Empty(Cells(noBills))
        Assert.Equal("Transgender", Value(noBills, "txtGender"))
        ' Patient 5's gender code falls through to Other.
        Assert.Equal("Other", Value(Load(page, "5"), "txtGender"))
        ' Whatever stops patient 4's details from loading, patient 1's name is not left in the
        ' box.
        Assert.Equal("", Value(Load(Load(page, "1"), "4"), "txtPatName"))
    End Sub

    <Fact>
    Public Sub PrintsTheLoadedBill()
        Dim page As String = SignIn()
        Dim loaded As String = Load(page, "1")
        Dim print As Uri = PostBack(PageUrl, loaded, "btnPrint", "Print [Alt+P]").Headers.Location
        Assert.Equal("/IP/dietPendingReport.aspx?IpNo=IP0001", print.OriginalString)
        Dim report As String = Text(GetPage(print.OriginalString))
        Assert.Contains("window.print();", report)
        ' Both pages bind ipCanteenBillDetails for the same admission, so their cells match.
        Assert.Equal(Cells(loaded), Cells(report))
        ' Before any load there is no admission to print.
        Dim empty As Uri = PostBack(PageUrl, page, "btnPrint", "Print [Alt+P]").Headers.Location
        ' With no load, hdIpno is empty and the report shows its no-data label.
        Assert.Contains("No data found", Text(GetPage(empty.OriginalString)))
    End Sub

    <Fact>
    Public Sub CloseSendsTheClosingScript()
        ' The page registers the closing script as a client script block in the postback response.
        Assert.Contains("window.close();", Text(PostBack(PageUrl, SignIn(), "btnClose", "Close[Alt+O]")))
    End Sub

    Private Shared Function Day(ByVal offset As Integer) As String
        ' The invariant culture keeps slashes as separators, which matches the 'DD/MM/YYYY' text
        ' that the bill query formats.
        Return Date.Today.AddDays(offset).ToString("dd/MM/yyyy", CultureInfo.InvariantCulture)
    End Function
End Class
