Imports System.Configuration
Imports Npgsql

''' <summary>The item search's queries, on the PostgreSQL database of the ItemSearch connection string.</summary>
Public Class ItemWiseSearchBLL
    Private Const ItemColumns As String =
        "SELECT DISTINCT meddesc.it_code, meddesc.itc_desc, meddesc.itc_alias, medcategory.mcc_desc, medcategory.mcc_alias, meddesc.mc_code," &
        " COALESCE((SELECT SUM(stock.qty) FROM {0} stock WHERE stock.it_code = meddesc.it_code AND {1}), 0) AS itn_qoh," &
        " (SELECT purchase.pur_rate FROM purchase WHERE purchase.it_code = meddesc.it_code ORDER BY purchase.pur_dt DESC LIMIT 1) AS itn_lprate," &
        " meddesc.itc_purtype, meddesc.itn_originalmrp, medunit.unc_alias, meddesc.un_code, medunit.unc_desc, medmanuf.mfc_desc, meddesc.itc_fretype," &
        " meddesc.itn_mrp, medcategory.mcc_batchrqd, meddesc.itc_marginrequired, meddesc.itn_margin, meddesc.itc_rangemargin AS rangemargin," &
        " meddesc.itc_mrptype, meddesc.itn_strip, meddesc.itn_pack, meddesc.tx_code, medtax.txn_cgstper AS itn_cgstper," &
        " medtax.txn_sgstper AS itn_sgstper, medgroup.mgc_desc, medgencomb.cmc_desc" &
        " FROM meddesc" &
        " LEFT JOIN medcategory ON medcategory.mc_code = meddesc.mc_code" &
        " LEFT JOIN medgroup ON medgroup.mg_code = meddesc.mg_code" &
        " LEFT JOIN medgencomb ON medgencomb.cm_code = meddesc.cm_code" &
        " LEFT JOIN medmanuf ON medmanuf.mf_code = meddesc.mf_code" &
        " LEFT JOIN medunit ON medunit.un_code = meddesc.un_code" &
        " LEFT JOIN medtax ON medtax.tx_code = meddesc.tx_code" &
        " LEFT JOIN pstbarcode ON pstbarcode.it_code = meddesc.it_code" &
        " WHERE 1 = 1 "

    ''' <summary>The items that the filter keeps, with their quantity in the store.</summary>
    Public Function ItemWiseSearch(ByVal filter As String, ByVal storeCode As String, ByVal extra As String) As DataTable
        ' The quantity sums only the store's pststock rows. The filter text comes between the
        ' WHERE clause and ORDER BY, so rows come back sorted by item description.
        Return Fill(String.Format(ItemColumns, "pststock", "stock.st_code = @store") & filter & " ORDER BY meddesc.itc_desc",
                    "store", storeCode)
    End Function

    ''' <summary>The items that the filter keeps, with their quantity in the pharmacy, or in every pharmacy for "".</summary>
    Public Function PharmacyItemWiseSearch(ByVal filter As String, ByVal pharmacyCode As String) As DataTable
        ' The quantity comes from phstock. Fill turns a Nothing code into "", so @pharmacy = ''
        ' then holds and the sum covers every pharmacy's rows.
        Return Fill(String.Format(ItemColumns, "phstock", "(@pharmacy = '' OR stock.ph_code = @pharmacy)") & filter & " ORDER BY meddesc.itc_desc",
                    "pharmacy", pharmacyCode)
    End Function

    ''' <summary>
    ''' Answers one row for each meddesc row with the code, or an empty table for an unknown code.
    ''' </summary>
    Public Function GetManfacturingDetailsWithItemCode(ByVal itemCode As String) As DataTable
        ' The aliases are quoted so PostgreSQL keeps their case instead of folding them to lower
        ' case. The last purchase and sale rates each come from the newest row by date, and are
        ' NULL when there is none.
        Return Fill("SELECT m.itc_desc, m.itc_alias, c.mcc_batchrqd, m.itc_mrptype, m.itc_purtype, m.itc_fretype, m.itn_mrp, f.mfc_desc," &
                    " t.mtc_desc, g.mgc_desc, x.txc_desc, c.mcc_desc, u.unc_desc, u.unc_alias, gc.cmc_desc, m.itn_breakqty," &
                    " (SELECT pur_rate FROM purchase WHERE it_code = m.it_code ORDER BY pur_dt DESC LIMIT 1) AS ""LastPurchaseRate""," &
                    " (SELECT sale_rate FROM sale WHERE it_code = m.it_code ORDER BY sale_dt DESC LIMIT 1) AS ""LastSaleRate""," &
                    " m.itn_mrp AS ""MRP"", m.itn_originalmrp AS ""ORIGINALMRP""" &
                    " FROM meddesc m" &
                    " LEFT JOIN medcategory c ON c.mc_code = m.mc_code LEFT JOIN medgroup g ON g.mg_code = m.mg_code" &
                    " LEFT JOIN medgencomb gc ON gc.cm_code = m.cm_code LEFT JOIN medmanuf f ON f.mf_code = m.mf_code" &
                    " LEFT JOIN medtype t ON t.mt_code = m.mt_code LEFT JOIN medunit u ON u.un_code = m.un_code" &
                    " LEFT JOIN medtax x ON x.tx_code = m.tx_code" &
                    " WHERE m.it_code = @item", "item", itemCode)
    End Function

    ''' <summary>INFODESC / FILTEREDINFO rows: latest expiry in the stores and in the pharmacies, last purchase and sale
    ''' dates, total stock and the distributors, each only where there is data.</summary>
    Public Function GetBaseDateDetails(ByVal itemCode As String, ByVal hoCode As String) As DataTable
        ' Each branch without GROUP BY aggregates to exactly one row, even when nothing matches,
        ' with MAX or SUM then NULL. HAVING ... IS NOT NULL drops that row, so an INFODESC label
        ' appears only when it has data. Expiry dates count only stock with qty > 0. An empty @ho
        ' matches every HO. TOTALSTOCK sums the per-outlet rows of StockSelect, which reuses @item
        ' and @ho, and casts to text to share the union's column type. SUPPLIER may give several
        ' rows, one per supplier whose supdetl names the item's manufacturer, and it is not
        ' limited by HO.
        Return Fill("SELECT 'MAXEXPIRYPSTDT' AS ""INFODESC"", to_char(MAX(s.expiry_dt), 'DD/MM/YYYY') AS ""FILTEREDINFO""" &
                    " FROM pststock s JOIN store o ON o.st_code = s.st_code" &
                    " WHERE s.it_code = @item AND s.qty > 0 AND (@ho = '' OR o.ho_code = @ho) HAVING MAX(s.expiry_dt) IS NOT NULL" &
                    " UNION ALL SELECT 'MAXEXPIRYPHDT', to_char(MAX(s.expiry_dt), 'DD/MM/YYYY')" &
                    " FROM phstock s JOIN pharmacy o ON o.ph_code = s.ph_code" &
                    " WHERE s.it_code = @item AND s.qty > 0 AND (@ho = '' OR o.ho_code = @ho) HAVING MAX(s.expiry_dt) IS NOT NULL" &
                    " UNION ALL SELECT 'LASTPURDT', to_char(MAX(p.pur_dt), 'DD/MM/YYYY')" &
                    " FROM purchase p JOIN store o ON o.st_code = p.st_code" &
                    " WHERE p.it_code = @item AND (@ho = '' OR o.ho_code = @ho) HAVING MAX(p.pur_dt) IS NOT NULL" &
                    " UNION ALL SELECT 'LASTSALEDT', to_char(MAX(p.sale_dt), 'DD/MM/YYYY')" &
                    " FROM sale p JOIN pharmacy o ON o.ph_code = p.ph_code" &
                    " WHERE p.it_code = @item AND (@ho = '' OR o.ho_code = @ho) HAVING MAX(p.sale_dt) IS NOT NULL" &
                    " UNION ALL SELECT 'TOTALSTOCK', SUM(""Qty"")::text FROM (" & StockSelect & ") outlets HAVING SUM(""Qty"") IS NOT NULL" &
                    " UNION ALL SELECT 'SUPPLIER', supplier.suc_desc FROM supplier" &
                    " WHERE supplier.su_code IN (SELECT supdetl.su_code FROM supdetl JOIN meddesc ON meddesc.mf_code = supdetl.mf_code" &
                    " WHERE meddesc.it_code = @item)", "item", itemCode, "ho", hoCode)
    End Function

    ''' <summary>
    ''' Looks up the reorder levels for the item and store pair, or answers an empty table when
    ''' reorderlevel has no row for them.
    ''' </summary>
    Public Function GetMaxMinReorderStocks(ByVal itemCode As String, ByVal storeCode As String, ByVal extra As String) As DataTable
        ' The quoted camel-case aliases are the column names the table's readers get back.
        Return Fill("SELECT max_stock AS ""maxStock"", min_stock AS ""minStock"", min_reord_level AS ""minReordLevel""," &
                    " med_reord_level AS ""medReordLevel"", max_reord_level AS ""maxReordLevel"", reorder_qty AS ""reOrderStock""" &
                    " FROM reorderlevel WHERE it_code = @item AND st_code = @store", "item", itemCode, "store", storeCode)
    End Function

    ''' <summary>A row per outlet (pharmacy) or store of the HO that holds the item: OStype, OSname, Qty.</summary>
    Public Function GetStockDetails(ByVal itemCode As String, ByVal hoCode As String) As DataTable
        ' Sorting by column 1, then column 2, puts every 'Outlet' row before the 'Store' rows,
        ' each group ordered by name.
        Return Fill(StockSelect & " ORDER BY 1, 2", "item", itemCode, "ho", hoCode)
    End Function

    ''' <summary>
    ''' Rows are grouped by description, so two outlets or stores with the same name are summed into
    ''' one row. HAVING SUM(s.qty) &gt; 0 leaves out places whose total is zero or negative.
    ''' GetStockDetails uses this text as is, and GetBaseDateDetails uses it as a subquery for the
    ''' total.
    ''' </summary>
    Private Const StockSelect As String =
        "SELECT 'Outlet' AS ""OStype"", o.phc_desc AS ""OSname"", SUM(s.qty) AS ""Qty"" FROM phstock s JOIN pharmacy o ON o.ph_code = s.ph_code" &
        " WHERE s.it_code = @item AND (@ho = '' OR o.ho_code = @ho) GROUP BY o.phc_desc HAVING SUM(s.qty) > 0" &
        " UNION ALL SELECT 'Store', o.stc_desc, SUM(s.qty) FROM pststock s JOIN store o ON o.st_code = s.st_code" &
        " WHERE s.it_code = @item AND (@ho = '' OR o.ho_code = @ho) GROUP BY o.stc_desc HAVING SUM(s.qty) > 0"

    ''' <summary>Runs the query with its parameters, given as name, value pairs.</summary>
    Private Function Fill(ByVal sql As String, ByVal ParamArray parameters() As String) As DataTable
        ' An empty query result still returns this table, with its columns and no rows.
        Dim table As New DataTable
        ' Each call opens its own connection from the ItemSearch connection string, and Using
        ' disposes it even when the query throws.
        Using connection As New NpgsqlConnection(ConfigurationManager.ConnectionStrings("ItemSearch").ConnectionString)
            ' The adapter's Fill opens the closed connection itself and closes it again
            ' afterwards.
            Using adapter As New NpgsqlDataAdapter(sql, connection)
                ' Parameters come as name, value pairs. An odd count makes parameters(index + 1)
                ' go out of range and throw.
                For index As Integer = 0 To parameters.Length - 1 Step 2
                    ' A Nothing value is sent as "". That is what makes the queries' "@x = ''"
                    ' tests mean "any".
                    adapter.SelectCommand.Parameters.AddWithValue(parameters(index), If(parameters(index + 1), ""))
                Next
                ' Database errors are not caught here, so they reach the caller.
                adapter.Fill(table)
            End Using
        End Using
        ' The caller owns the returned table, which no longer depends on the connection.
        Return table
    End Function
End Class
