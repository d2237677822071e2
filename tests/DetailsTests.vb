Imports System.Net.Http
Imports Xunit

Public Class DetailsTests
    ''' <summary>
    ''' Page methods answer HTML text. In the regexes, the lazy [\s\S]*? ties each label to the
    ''' first matching value after it.
    ''' </summary>
    <Fact>
    Public Sub ManufacturerInfoShowsTheItemsDetailsAndDates()
        ' IT001, signed in under the default HO1 and ST1.
        Dim info As String = PageMethod(SignedIn(), "GetManufacurerInfo", "IT001")
        Assert.Contains("Paracet 500 Tablet", info)
        Assert.Contains("Sunrise Pharma", info)
        Assert.Matches("Expiry date\(max\)[\s\S]*?30/06/2099", info)
        Assert.Matches("Last purchase date[\s\S]*?15/06/2026", info)
        Assert.Matches("Last sales date[\s\S]*?20/08/2026", info)
        Assert.Matches("Status[\s\S]*?Saleable", info)
        Assert.Matches("Breakable Qty[\s\S]*?10", info)
        Assert.Contains("id='hdnLastPurchaseRate' value='1.8'", info)
        Assert.Contains("id='hdnLastSaleRate' value='2.1'", info)
        Assert.Contains("id='hdnTotalStock' value='110'", info)
        Assert.Contains("id='hdnORIGINALMRP' value='27'", info)
        Assert.Contains("id='hdnMrpType' value='1'", info)
    End Sub

    <Fact>
    Public Sub ManufacturerInfoForExpiredUnbreakableAndUnknownItems()
        Dim client As HttpClient = SignedIn()
        ' IT004 has an expiry in the past, so it must show Not Saleable and NA for the breakable
        ' quantity.
        Dim expired As String = PageMethod(client, "GetManufacurerInfo", "IT004")
        Assert.Matches("Expiry date\(max\)[\s\S]*?31/01/2021", expired)
        Assert.Contains("Not Saleable", expired)
        Assert.Matches("Breakable Qty[\s\S]*?NA", expired)
        Assert.Contains("Manufacturer details not found", PageMethod(client, "GetManufacurerInfo", "NOSUCHITEM"))
        ' The same item under HO2 must give that HO's own last purchase date and a total of 30,
        ' not HO1's figures.
        Dim otherHo As String = PageMethod(SignedIn("ST2", "", "HO2"), "GetManufacurerInfo", "IT001")
        Assert.Matches("Last purchase date[\s\S]*?01/09/2026", otherHo)
        Assert.Contains("id='hdnTotalStock' value='30'", otherHo)
    End Sub

    <Fact>
    Public Sub StockInfoListsTheHosOutletsAndStores()
        Dim client As HttpClient = SignedIn()
        Dim stock As String = PageMethod(client, "GetStockInfo", "IT001")
        ' Outlets come before stores, each with its quantity: 10 at Op Pharmacy and 100 at Main
        ' Store.
        Assert.Matches("Outlet[\s\S]*?Op Pharmacy[\s\S]*?10[\s\S]*?Store[\s\S]*?Main Store[\s\S]*?100", stock)
        ' Riverside must not appear in the stock list for HO1.
        Assert.DoesNotContain("Riverside", stock)
        ' IT005 has no positive stock anywhere in HO1, so the empty-list message is expected.
        Assert.Contains("No details found", PageMethod(client, "GetStockInfo", "IT005"))
    End Sub

    <Fact>
    Public Sub SuppliersInfoListsTheDistributors()
        Dim client As HttpClient = SignedIn()
        Dim suppliers As String = PageMethod(client, "GetExpiryAndSuppliersInfo", "IT001")
        Assert.Contains("City Agencies", suppliers)
        Assert.Contains("Medline Distributors", suppliers)
        ' IT003 has no distributors, so the same empty-list message is expected.
        Assert.Contains("No details found", PageMethod(client, "GetExpiryAndSuppliersInfo", "IT003"))
    End Sub

    <Fact>
    Public Sub RateAndStockShowsTheStoresReorderLevels()
        ' ST1 has reorder levels for IT001, so the levels table follows the rate spans.
        Dim levels As String = PageMethod(SignedIn("ST1"), "GetRateAndStock", "IT001")
        Assert.Contains("<span id='spnLastPurchaseRate'>", levels)
        Assert.Contains("<span id='spnTotalStock'>", levels)
        Assert.Matches("Maximum stock[\s\S]*?500[\s\S]*?Reorder quantity[\s\S]*?200", levels)
        ' ST2 under HO2 has no reorder row, so the rate spans still appear but the levels table
        ' does not.
        Dim none As String = PageMethod(SignedIn("ST2", "", "HO2"), "GetRateAndStock", "IT001")
        Assert.Contains("<span id='spnMRP'>", none)
        Assert.DoesNotContain("Maximum stock", none)
    End Sub
End Class
