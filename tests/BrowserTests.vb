Imports System.Diagnostics
Imports System.IO
Imports System.Text.RegularExpressions
Imports Xunit

''' <summary>Opens the page in headless Chromium, signed in through the stand-in, and reads the DOM once its scripts ran.</summary>
Public Class BrowserTests
    Private Shared Function BrowserDom(ByVal query As String) As String
        Dim address As String = BaseUrl & SignInQuery("HO1", "ST1", "") & Uri.EscapeDataString(PagePath & query)
        ' A fresh, randomly named profile directory keeps each run free of earlier cookies and
        ' sessions.
        Dim profile As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
        ' --virtual-time-budget gives the page's scripts, postbacks and page-method calls up to 10
        ' seconds of virtual time before --dump-dom prints the DOM.
        Dim start As New ProcessStartInfo("chromium", "--headless --no-sandbox --disable-gpu --disable-background-networking " &
            "--disable-component-update --disable-sync --no-first-run --user-data-dir=" & profile & " --virtual-time-budget=10000 --dump-dom """ & address & """") With {
            .UseShellExecute = False, .RedirectStandardOutput = True, .RedirectStandardError = True}
        Using browser As Process = Process.Start(start)
            ' Standard error is drained asynchronously, so a full error pipe cannot stall the
            ' browser while standard output is read.
            browser.BeginErrorReadLine()
            ' Reading all of the output before WaitForExit avoids waiting on a process that is
            ' blocked on a full pipe.
            Dim dom As String = browser.StandardOutput.ReadToEnd()
            browser.WaitForExit()
            Return dom
        End Using
    End Function

    ''' <summary>The DOM from the pane's element to the next pane's title.</summary>
    Private Shared Function Pane(ByVal dom As String, ByVal id As String) As String
        ' If the id is absent, start is -1 and Substring throws, which fails the test.
        Dim start As Integer = dom.IndexOf("id=""" & id & """")
        Dim finish As Integer = dom.IndexOf("class=""PaneTitle""", start + 1)
        Return dom.Substring(start, If(finish < 0, dom.Length, finish) - start)
    End Function

    <Fact>
    Public Sub SearchSelectsTheFirstRowAndLoadsItsPanes()
        ' A search by name must leave the first result row selected, and the detail panes filled
        ' by the scripts that follow.
        Dim dom As String = BrowserDom("?item=PARACET")
        Assert.Matches("<tr class=""selected""[^>]*>\s*<td[^>]*>\s*1\s*</td>\s*<td class=""tditc""[^>]*>\s*PCM500", dom)
        ' Three rows carry txtItemCode, the same three items that "paracet" finds in SearchTests.
        Assert.Equal(3, Regex.Matches(dom, "id=""txtItemCode""").Count)
        Assert.Contains("Paracet 500 Tablet", Pane(dom, "divManufacturerInfo"))
        Assert.Contains("Main Store", Pane(dom, "divStockInfo"))
        Assert.Contains("Medline Distributors", Pane(dom, "divSuppliersInfo"))
        Assert.Contains("Maximum stock", Pane(dom, "divRateAndStock"))
        Assert.Contains("<span id=""spnLastPurchaseRate"">1.8</span>", dom)
        Assert.Contains("<span id=""spnTotalStock"">110</span>", dom)
    End Sub

    <Fact>
    Public Sub RequestedItemLoadsAtOnceWithItsRatesHidden()
        ' With HideValue=Y, the purchase rate span stays empty while the total stock is still
        ' shown. An empty style on trDetails means the details row is visible.
        Dim dom As String = BrowserDom("?itemcode=IT003&HideValue=Y")
        Assert.Contains("Amoxy 250 Capsule", Pane(dom, "divManufacturerInfo"))
        Assert.Contains("<span id=""spnLastPurchaseRate""></span>", dom)
        Assert.Contains("<span id=""spnTotalStock"">50</span>", dom)
        Assert.Matches("<tr id=""trDetails"" style="""">", dom)
    End Sub
End Class
