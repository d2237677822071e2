Imports System.Net
Imports System.Net.Http
Imports System.Text
Imports System.Text.RegularExpressions
Imports System.Web.Script.Serialization
Imports Xunit

''' <summary>Talks to the started site as a browser does: signs in through the stand-in, opens the page, posts back
''' through UpdatePanel1 and calls the page methods.</summary>
Public Module Site
    ''' <summary>
    ''' The ITEMSEARCH_URL environment variable points the tests at another running site. Without
    ''' it, the local address is used.
    ''' </summary>
    Public ReadOnly BaseUrl As String = If(Environment.GetEnvironmentVariable("ITEMSEARCH_URL"), "http://127.0.0.1:8080")
    Public Const PagePath As String = "/PharmacyStore/ItemSearch.aspx"

    Public Function NewClient() As HttpClient
        ' The cookie container carries the session cookie between requests. Turning off automatic
        ' redirects lets the tests assert the 302 answers of sign-in.
        Dim handler As New HttpClientHandler With {.CookieContainer = New CookieContainer(), .AllowAutoRedirect = False}
        Return New HttpClient(handler) With {.BaseAddress = New Uri(BaseUrl)}
    End Function

    Public Function SignInQuery(ByVal hoCode As String, ByVal store As String, ByVal pharmacy As String) As String
        ' The values are put into the URL unescaped. ReturnUrl is left last and empty, so the
        ' caller appends the path to return to.
        Return "/Login.aspx?HoCode=" & hoCode & "&StoreCounter=" & store & "&PHCode=" & pharmacy & "&ReturnUrl="
    End Function

    Public Function SignedIn(Optional ByVal store As String = "ST1", Optional ByVal pharmacy As String = "", Optional ByVal hoCode As String = "HO1") As HttpClient
        Dim client As HttpClient = NewClient()
        Assert.Equal(HttpStatusCode.Found, client.GetAsync(SignInQuery(hoCode, store, pharmacy) & PagePath).Result.StatusCode)
        Return client
    End Function

    Public Function Fetch(ByVal client As HttpClient, ByVal request As HttpRequestMessage) As String
        ' The call blocks on .Result. Any status other than 200 fails the test here, before the
        ' body is read.
        Dim answer As HttpResponseMessage = client.SendAsync(request).Result
        Assert.Equal(HttpStatusCode.OK, answer.StatusCode)
        Return answer.Content.ReadAsStringAsync().Result
    End Function

    Public Function OpenPage(ByVal client As HttpClient, Optional ByVal query As String = "") As String
        Return Fetch(client, New HttpRequestMessage(HttpMethod.Get, PagePath & query))
    End Function

    ''' <summary>Opens the page, then sends the async postback of the control with the page's hidden fields and these.</summary>
    Public Function PostBack(ByVal client As HttpClient, ByVal query As String, ByVal control As String, ByVal fields As IDictionary(Of String, String)) As String
        ' ScriptManager1 names the panel and the control that triggers the postback, and
        ' __ASYNCPOST marks it as partial. Search mode "A" is only a default, since the caller's
        ' fields are applied after it and may replace it.
        Dim form As New Dictionary(Of String, String) From {{"ScriptManager1", "UpdatePanel1|" & control}, {"__ASYNCPOST", "true"}, {"DRPtextSearchWith", "A"}}
        ' The page is opened first, and its __ hidden fields, such as view state and event
        ' validation, are copied into the post. The regex needs that exact attribute order; a
        ' field written any other way would not be copied.
        For Each hidden As Match In Regex.Matches(OpenPage(client, query), "<input type=""hidden"" name=""(__\w+)"" id=""\w+"" value=""([^""]*)""")
            form(hidden.Groups(1).Value) = hidden.Groups(2).Value
        Next
        ' BTNfilterData is raised through __EVENTTARGET, as a script postback would raise it. Any
        ' other control is posted as a button's name and value.
        If control = "BTNfilterData" Then form("__EVENTTARGET") = control Else form(control) = "Button"
        For Each field As KeyValuePair(Of String, String) In fields
            form(field.Key) = field.Value
        Next
        ' The post goes to the same query string, because the page reads it on postback as well.
        Dim request As New HttpRequestMessage(HttpMethod.Post, PagePath & query) With {.Content = New FormUrlEncodedContent(form)}
        ' This header asks ASP.NET AJAX for the "|"-separated delta answer instead of a full page.
        request.Headers.Add("X-MicrosoftAjax", "Delta=true")
        Return Fetch(client, request)
    End Function

    ''' <summary>The search postback with the criteria as field, value pairs; answers the item codes and quantities of the rows.</summary>
    Public Function Search(ByVal client As HttpClient, ByVal query As String, ByVal ParamArray criteria() As String) As Dictionary(Of String, Decimal)
        Dim fields As New Dictionary(Of String, String)
        ' Criteria are field, value pairs. An odd count throws, and a repeated field keeps its
        ' last value.
        For index As Integer = 0 To criteria.Length - 1 Step 2
            fields(criteria(index)) = criteria(index + 1)
        Next
        Return ResultRows(PostBack(client, query, "BTNfilterData", fields))
    End Function

    Public Function ResultRows(ByVal answer As String) As Dictionary(Of String, Decimal)
        Dim found As New Dictionary(Of String, Decimal)
        ' The lazy match ties each item code to the next hidItnQoh value after it. A repeated code
        ' overwrites its earlier entry. The quantity is parsed with the invariant culture, as the
        ' page writes it.
        For Each row As Match In Regex.Matches(answer, "id='txtItemCode' value='(\w+)'[\s\S]*?id='hidItnQoh' value='([^']*)'")
            found(row.Groups(1).Value) = Decimal.Parse(row.Groups(2).Value, Globalization.CultureInfo.InvariantCulture)
        Next
        Return found
    End Function

    ''' <summary>Calls the page method with the item code as the browser does; answers its "d".</summary>
    Public Function PageMethod(ByVal client As HttpClient, ByVal name As String, ByVal itemcode As String) As String
        ' The body is the JSON that a browser's page-method call sends. The item code is inserted
        ' as is, so it must not contain quotes.
        Dim request As New HttpRequestMessage(HttpMethod.Post, PagePath & "/" & name) With {
            .Content = New StringContent("{""itemcode"":""" & itemcode & """}", Encoding.UTF8, "application/json")}
        ' ASP.NET wraps a page method's return value in a JSON object under "d". This reads that
        ' member back as a string.
        Return CStr(New JavaScriptSerializer().Deserialize(Of Dictionary(Of String, Object))(Fetch(client, request))("d"))
    End Function
End Module
