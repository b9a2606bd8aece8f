''' <summary>
''' Uses the site that ./run.sh test serves, posting its forms back as a browser does, against db/schema.sql's samples.
''' </summary>
Public Class PageTests
    Private Const PageUrl As String = "IP/CanteenBillPatientWise.aspx"
    Private ReadOnly _client As New HttpClient(New HttpClientHandler With {.CookieContainer = New CookieContainer, .AllowAutoRedirect = False}) With {.BaseAddress = New Uri("http://127.0.0.1:8080/")}

    Private Function GetPage(ByVal url As String) As HttpResponseMessage
        Return _client.GetAsync(url).Result
    End Function

    Private Shared Function Text(ByVal response As HttpResponseMessage) As String
        Return response.Content.ReadAsStringAsync().Result
    End Function

    ''' <summary>Posts html's form back to url with its hidden __ fields and the given name, value pairs.</summary>
    Private Function PostBack(ByVal url As String, ByVal html As String, ByVal ParamArray inputs() As String) As HttpResponseMessage
        Dim fields As New Dictionary(Of String, String)
        For Each m As Match In Regex.Matches(html, "name=""(__\w+)"" id=""\w+"" value=""([^""]*)""")
            fields(m.Groups(1).Value) = WebUtility.HtmlDecode(m.Groups(2).Value)
        Next
        For i As Integer = 0 To inputs.Length - 1 Step 2
            fields(inputs(i)) = inputs(i + 1)
        Next
        Return _client.PostAsync(url, New FormUrlEncodedContent(fields)).Result
    End Function

    ''' <summary>Opens the bill page through the sign-in with a hospital code and returns it.</summary>
    Private Function SignIn() As String
        Dim loginUrl As String = GetPage(PageUrl).Headers.Location.OriginalString
        Dim signedIn As HttpResponseMessage = PostBack(loginUrl, Text(GetPage(loginUrl)), "txtHoCode", "H01", "btSignIn", "Sign in")
        Return Text(GetPage(signedIn.Headers.Location.OriginalString))
    End Function

    <Fact>
    Public Sub OpensBehindTheSessionCheck()
        Assert.Equal("/Login.aspx?ReturnUrl=%2fIP%2fCanteenBillPatientWise.aspx", GetPage(PageUrl).Headers.Location.OriginalString)
        Assert.Contains("id=""txtPatient""", SignIn())
    End Sub
End Class
