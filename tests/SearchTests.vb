Imports System.Net
Imports System.Text.RegularExpressions
Imports Xunit

Public Class SearchTests
    <Fact>
    Public Sub SearchFillsTheRowsWithTheStoresQuantity()
        ' The search is case-insensitive. The three rows come in item-description order, each with
        ' ST1's quantity.
        Dim answer As String = PostBack(SignedIn("ST1"), "", "BTNfilterData", New Dictionary(Of String, String) From {{"txtItemData", "paracet"}})
        Dim rows As Dictionary(Of String, Decimal) = ResultRows(answer)
        Assert.Equal({"IT001", "IT005", "IT002"}, rows.Keys)
        Assert.Equal(100D, rows("IT001"))
        Assert.Contains("title='PARACET 500 TABLET'", answer)
        Assert.Contains("$('#trDetails').css('display','');", answer)
        Assert.Contains("clickfirstrow();", answer)
    End Sub

    <Fact>
    Public Sub NamesWithQuotesKeepTheRowsMarkup()
        ' A name containing an apostrophe must stay HTML-encoded inside the single-quoted value
        ' attribute. If it did not, [^']* would stop early and the decoded name would be cut
        ' short.
        Dim answer As String = PostBack(SignedIn(), "", "BTNfilterData", New Dictionary(Of String, String) From {{"txtItemData", "LOZENGES"}})
        Dim name As Match = Regex.Match(answer, "id='txtItemName' value='([^']*)'")
        Assert.Equal("CHILDREN'S COUGH LOZENGES", WebUtility.HtmlDecode(name.Groups(1).Value))
    End Sub

    <Fact>
    Public Sub SearchWithNoCriterionWarns()
        ' No criterion at all, apart from the default mode "A" that PostBack sends, must warn and
        ' leave no rows.
        Dim answer As String = PostBack(SignedIn(), "", "BTNfilterData", New Dictionary(Of String, String))
        Assert.Contains("ShowError('Warning','Please enter atleast one search criteria');", answer)
        Assert.Empty(ResultRows(answer))
    End Sub

    <Fact>
    Public Sub ClearEmptiesTheGrid()
        ' Clearing after a search must return the grid element with no rows, and remove the
        ' details tables.
        Dim answer As String = PostBack(SignedIn(), "?item=PARACET", "btnclearRepter", New Dictionary(Of String, String) From {{"txtItemData", "PARACET"}})
        Assert.Empty(ResultRows(answer))
        Assert.Contains("id=""rptItemwiseSearchTable""", answer)
        Assert.Contains("$('#trDetails').parent().find('table').remove();", answer)
    End Sub

    <Theory>
    <InlineData("A", "CET 5", "IT001")>
    <InlineData("E", "SYRUP", "IT004")>
    <InlineData("T", "pcm500", "IT001")>
    <InlineData("T", "PCM", "")>
    <InlineData("S", "AMOXY", "IT003 IT004")>
    Public Sub EachModeMatchesItsPartOfTheText(ByVal mode As String, ByVal text As String, ByVal expected As String)
        ' The data pins down the modes. With T the whole code must match, so "pcm500" finds IT001
        ' but "PCM" finds nothing. The other modes match the part of the name their cases show.
        Dim rows As Dictionary(Of String, Decimal) = Search(SignedIn(), "", "DRPtextSearchWith", mode, "txtItemData", text)
        Assert.Equal(expected, String.Join(" ", rows.Keys))
    End Sub

    <Theory>
    <InlineData("txtItemData", "it003", "IT003")>
    <InlineData("txtItemCategory", "syrups", "IT004 IT002")>
    <InlineData("txtItemGroup", "ANTIBIOTICS", "IT003 IT004")>
    <InlineData("txtItemgeneric", "PARACETAMOL", "IT001 IT005 IT002")>
    <InlineData("txtItemManufacturer", "NORTHWIND", "IT003 IT004 IT005")>
    <InlineData("txtBarCode", "8901000000028", "IT002")>
    Public Sub EachCriterionFilters(ByVal field As String, ByVal text As String, ByVal expected As String)
        ' Each field is searched alone. The expected codes are listed in item-description order.
        Assert.Equal(expected, String.Join(" ", Search(SignedIn(), "", field, text).Keys))
    End Sub

    <Theory>
    <InlineData("ST1", "", "", "IT001", 100)>
    <InlineData("", "", "?StCode=ST2", "IT001", 30)>
    <InlineData("ST1", "", "?StCode=ST2", "IT001", 100)>
    <InlineData("ST1", "", "?PhCode=PH1", "IT001", 10)>
    <InlineData("ST1", "PH2", "?Module=PB", "IT002", 5)>
    <InlineData("ST1", "", "?AllPharmacy=Y&PhCode=PH1", "IT002", 20)>
    Public Sub TheScopeChoosesWhoseQuantity(ByVal store As String, ByVal pharmacy As String, ByVal query As String, ByVal item As String, ByVal quantity As Decimal)
        ' The expected quantities encode the scope rules. The session store (100) wins over
        ' StCode. StCode is used only when the session has no store (30). PhCode switches to that
        ' pharmacy (10). Module=PB uses the session pharmacy PH2 (5). AllPharmacy=Y sums every
        ' pharmacy even when PhCode is given (20).
        Assert.Equal(quantity, Search(SignedIn(store, pharmacy), query, "txtItemData", item)(item))
    End Sub

    <Fact>
    Public Sub SupCodeKeepsTheManufacturersThatSupplierDistributes()
        ' "A" alone matches many items, but SupCode=SU1 keeps only items whose manufacturers that
        ' supplier distributes.
        Assert.Equal({"IT001", "IT002"}, Search(SignedIn(), "?SupCode=SU1", "txtItemData", "A").Keys)
    End Sub
End Class
