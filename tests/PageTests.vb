Imports System.Net
Imports System.Net.Http
Imports Xunit

Public Class PageTests
    <Fact>
    Public Sub OpensSignedInWithTheQueryInItsFields()
        ' Each query value must reach its field. Because an item name was given, the page must
        ' also click Search by itself, and hide the choose button.
        Dim page As String = OpenPage(SignedIn(), "?item=PARACET&itemcode=IT001&details=y&HideValue=Y")
        Assert.Contains("id=""divSearch""", page)
        Assert.Contains("id=""txtItemData"" type=""text"" style=""width: 15%;"" placeholder=""Item Name / Code"" value=""PARACET""", page)
        Assert.Contains("id=""hdnDetailsRequired"" type=""hidden"" value=""y""", page)
        Assert.Contains("id=""hdnItemRequested"" type=""hidden"" value=""IT001""", page)
        Assert.Contains("id=""hdnHideRate"" type=""hidden"" value=""Y""", page)
        Assert.Contains("$('#btnSearch').click();", page)
        Assert.Contains("$('#btChoose').css('display','none');", page)
    End Sub

    <Fact>
    Public Sub TheQueryChoosesWhatIsShown()
        Dim client As HttpClient = SignedIn()
        ' Without a query, the details and hide-rate flags default to n and N, the title and
        ' choose button stay visible, and no search runs by itself.
        Dim plain As String = OpenPage(client)
        Assert.Contains("id=""hdnDetailsRequired"" type=""hidden"" value=""n""", plain)
        Assert.Contains("id=""hdnHideRate"" type=""hidden"" value=""N""", plain)
        Assert.Contains("$('.TitleDisplay').css('display', '');", plain)
        Assert.Contains("$('#btChoose').css('display','');", plain)
        Assert.DoesNotContain("$('#btnSearch').click();", plain)

        ' An external call hides the title and close button and fixes the grid height at 465px.
        Dim external As String = OpenPage(client, "?ExternalCall=1&Frm=frmIssue")
        Assert.Contains("$('.TitleDisplay,#DivRightCloseButton').css('display', 'none');", external)
        Assert.Contains("$('#dvRepeaterProcedureSearch').css('height', '465px');", external)
        ' The ExternalCall and Frm values are expected written into the script as string literals,
        ' with that exact line break and indentation between them.
        Assert.Contains("if ('1'.length == 0) {" & vbCrLf & "                    if ('frmIssue'.length > 0) {", external)

        ' Coming from a purchase return also hides the title and choose button, but leaves the
        ' grid height alone.
        Dim purchaseReturn As String = OpenPage(client, "?pgfrom=Purretn&Nsubmenuid=7")
        Assert.Contains("$('.TitleDisplay,#DivRightCloseButton').css('display', 'none');", purchaseReturn)
        Assert.DoesNotContain("465px", purchaseReturn)
        Assert.Contains("$('#btChoose').css('display','none');", purchaseReturn)
    End Sub

    <Fact>
    Public Sub NotSignedInIsSentToSignInAndBack()
        ' A client that never signed in. It does not follow redirects, so the 302 itself can be
        ' checked.
        Dim client As HttpClient = NewClient()
        Dim answer As HttpResponseMessage = client.GetAsync(PagePath & "?item=AMOXY").Result
        Assert.Equal(HttpStatusCode.Found, answer.StatusCode)
        Dim signIn As String = answer.Headers.Location.OriginalString
        Assert.StartsWith("/Login.aspx?ReturnUrl=", signIn)
        Assert.Contains("name='HoCode'", Fetch(client, New HttpRequestMessage(HttpMethod.Get, signIn)))

        ' Adding HoCode and StoreCounter to the same sign-in URL stores the session. The answer is
        ' a redirect back to the original path and query, and the client's cookie keeps the
        ' session for the next request.
        answer = client.GetAsync(signIn & "&HoCode=HO1&StoreCounter=ST1").Result
        Assert.Equal(HttpStatusCode.Found, answer.StatusCode)
        Assert.Equal(PagePath & "?item=AMOXY", answer.Headers.Location.OriginalString)
        Assert.Contains("value=""AMOXY""", OpenPage(client, "?item=AMOXY"))
    End Sub

    <Fact>
    Public Sub EachStartupScriptIsAStatementOfItsOwn()
        Dim page As String = OpenPage(SignedIn())
        ' Consecutive startup scripts must be separated by ";" and CRLF, as GenFunction.RunScript
        ' adds them.
        Assert.Contains("$('#txtBarCode').focus();" & vbCrLf & "formatDisplay();" & vbCrLf, page)
        Dim answer As String = PostBack(SignedIn(), "", "BTNfilterData", New Dictionary(Of String, String) From {{"txtItemData", "AMOXY"}})
        ' In an async postback's delta answer, fields are separated by "|", so each registered
        ' script must end in CRLF just before one.
        Assert.Contains("$('#txtBarCode').focus();" & vbCrLf & "|", answer)
        Assert.Contains("setPageNation();" & vbCrLf & "|", answer)
    End Sub
End Class
