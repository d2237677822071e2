Imports Cylaza.Mediware.CAS.Domain
Imports System.Web.Services
Imports System.Web.HttpContext
Imports System.Text

Partial Class PharmacyStore_ItemSearch
    Inherits System.Web.UI.Page
    Implements System.Web.SessionState.IRequiresSessionState
    ''' <summary>
    ''' Page-level helper created with each page instance. The instance methods use it for the
    ''' session check, for registering client scripts and for logging. The shared web methods cannot
    ''' reach it, so each builds its own GenFunction.
    ''' </summary>
    Dim objGenFun As New GenFunction
    ''' <summary>
    ''' Runs on every request. The session check and the barcode focus script also apply to
    ''' postbacks. Everything inside the IsPostBack test runs only on first load: query-string
    ''' options are copied into hidden fields and the layout scripts for the calling context are
    ''' registered. Any exception inside the Try is logged and the page still renders.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Called before the Try, so anything it throws is not caught by this method's logging
        ' handler.
        objGenFun.CheckSession()
        Try
            ' Registered on every request, postbacks included, so the barcode box regains focus
            ' after each server round trip.
            objGenFun.RunScript(Me, "$('#txtBarCode').focus()", True)
            If Not IsPostBack Then
                ' Binding an empty DataTable lets the repeater render its template with no rows
                ' before any search has run. The search, clear and validation paths use the same
                ' reset.
                rptItemwiseSearch.DataSource = New DataTable
                rptItemwiseSearch.DataBind()
                ' Request(name) looks through the query string, form, cookies and server
                ' variables. Trim of a missing value gives an empty string, so a missing or blank
                ' parameter falls through to the default.
                If Len(Trim(Request("details"))) > 0 Then
                    hdnDetailsRequired.Value = Trim(Request("details"))
                Else
                    hdnDetailsRequired.Value = "n"
                End If
                If Len(Trim(Request("HideValue"))) > 0 Then
                    ' HideValue defaults to upper-case "N", while details above defaults to
                    ' lower-case "n".
                    hdnHideRate.Value = Trim(Request("HideValue"))
                Else
                    hdnHideRate.Value = "N"
                End If
                ' With no itemcode the hidden field is set to an empty string, so each first load
                ' starts with no requested item.
                If Len(Trim(Request("itemcode"))) > 0 Then
                    hdnItemRequested.Value = Trim(Request("itemcode"))
                Else
                    hdnItemRequested.Value = ""
                End If
                ' The formatDisplay call is registered before the context-specific styling scripts
                ' below.
                objGenFun.RunScript(Me, "formatDisplay();", True)
                ' Unlike the other checks, this one does not trim, so any non-empty value, even
                ' spaces, selects the embedded layout. That layout hides the title and close
                ' button, removes the top margins and minimum width, and fixes the result area at
                ' 465px high.
                If Len(Request("ExternalCall")) > 0 Then
                    objGenFun.RunScript(Me, "$('.TitleDisplay,#DivRightCloseButton').css('display', 'none');", True)
                    objGenFun.RunScript(Me, "$('.ui-dialog').css('top', ' 0px !important');", True)
                    objGenFun.RunScript(Me, "$('#divSearch').css('margin-top', '0px');", True)
                    objGenFun.RunScript(Me, "$('#rptItemwiseSearchTable').css('min-width', '0px');", True)
                    objGenFun.RunScript(Me, "$('#dvRepeaterProcedureSearch').css('height', '465px');", True)
                    objGenFun.RunScript(Me, "$('#dvRepeaterProcedureSearch').css('margin-top', '0px');", True)
                ElseIf Len(Request("pgfrom")) > 0 And Request("pgfrom") = "Purretn" Then
                    objGenFun.RunScript(Me, "$('.TitleDisplay,#DivRightCloseButton').css('display', 'none');", True)
                Else
                    objGenFun.RunScript(Me, "$('.TitleDisplay').css('display', '');", True)
                End If
                ' The choose button is hidden when the page is opened with a Nsubmenuid, otherwise
                ' shown.
                If Len(Trim(Request("Nsubmenuid"))) > 0 Then
                    objGenFun.RunScript(Me, "$('#btChoose').css('display','none');", True)
                Else
                    objGenFun.RunScript(Me, "$('#btChoose').css('display','');", True)
                End If
                ' Registered after the Nsubmenuid scripts, so when an itemcode is passed the last
                ' instruction for btChoose is to hide it, whatever Nsubmenuid held.
                If Len(Trim(Request("itemcode"))) > 0 Then
                    objGenFun.RunScript(Me, "$('#btChoose').css('display','none')", True)
                End If
                ' Prefills the item box with the untrimmed request value, which is only checked
                ' for content after trimming.
                If Len(Trim(Request("item"))) > 0 Then
                    txtItemData.Value = Request("item")
                End If
                ' Sets the same value and also clicks btnSearch on the client, so a caller passing
                ' item gets both a filled box and a search started on first load without user
                ' action.
                If Len(Trim(Request("item"))) > 0 Then
                    txtItemData.Value = Request("item")
                    objGenFun.RunScript(Me, "$('#btnSearch').click();", True)
                End If
            End If
        Catch ex As Exception
            ' The log entry records the method name, the message and the raw request URL. The
            ' exception is not rethrown.
            objGenFun.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & System.Web.HttpContext.Current.Request.RawUrl(), ex, "", "")
        End Try
    End Sub
    ''' <summary>
    ''' Runs the search and binds the results. _filter is a SQL fragment of leading " and ..."
    ''' clauses built by BTNfilterData_ServerClick. This method may append a supplier clause, then
    ''' picks one of three BLL queries from request and session values. Client scripts then rebuild
    ''' paging, select the first row and show the content area.
    ''' </summary>
    Public Sub GetSearchData(Optional ByVal _filter As String = "")
        Try
            Dim dtSearch As DataTable = New DataTable
            Dim objItemwisesearchBLL As New ItemWiseSearchBLL
            Dim pharmacyCode As String
            ' With Module=PB the pharmacy code comes from the session, otherwise from the PhCode
            ' request value, which may be Nothing.
            If Request("Module") = "PB" Then
                pharmacyCode = Session("PHCode")
            Else
                pharmacyCode = Request("PhCode")
            End If

            ' Restricts items to manufacturers listed against the given supplier in SUPDETL.
            ' Single quotes are doubled, so a code such as AB'C is written as 'AB''C' in the SQL
            ' text. A blank or missing SupCode adds nothing.
            If (Not IsNothing(Current.Request("SupCode"))) AndAlso Current.Request("SupCode").Trim().Length > 0 Then
                _filter &= "   AND MEDDESC.MF_CODE IN (SELECT MF_CODE "
                _filter &= "                                   FROM SUPDETL "
                _filter &= "                                  WHERE SU_CODE = '" + Request("SupCode").Trim().Replace("'", "''") + "') "
            End If

            Dim store As String
            ' The session store counter takes precedence. Only when it is blank or missing (Trim
            ' of Nothing gives "") is the StCode request value used.
            store = Trim(Session("StoreCounter"))
            If store = "" Then
                store = Request("StCode")
            End If
            ' Precedence is: AllPharmacy=Y searches across pharmacies with an empty code;
            ' otherwise a pharmacy code searches that pharmacy; otherwise the store search runs.
            ' In VB a Nothing string compares equal to "", so a missing PhCode also falls through
            ' to the store search.
            If Request("AllPharmacy") = "Y" Then
                dtSearch = objItemwisesearchBLL.PharmacyItemWiseSearch(_filter, "")
            ElseIf pharmacyCode <> "" Then
                dtSearch = objItemwisesearchBLL.PharmacyItemWiseSearch(_filter, pharmacyCode)
            Else
                dtSearch = objItemwisesearchBLL.ItemWiseSearch(_filter, store, "")
            End If

            ' If the BLL call throws, control jumps to the handler before this binding and the
            ' repeater keeps what it held. The filter handler clears it first, so a failed search
            ' from there shows no rows.
            rptItemwiseSearch.DataSource = dtSearch
            rptItemwiseSearch.DataBind()
            ' The details row is shown only when at least one item was found.
            If dtSearch.Rows.Count() > 0 Then
                objGenFun.RunScript(Me, "$('#trDetails').css('display','');", True)
            Else
                objGenFun.RunScript(Me, "$('#trDetails').css('display','none');", True)
            End If
            ' Registered after binding, so the paging and first-row scripts act on the new rows.
            objGenFun.RunScript(Me, "setPageNation();", True)
            objGenFun.RunScript(Me, "clickfirstrow();", True)
            ' The content area is shown even when nothing was found; only trDetails depends on the
            ' row count.
            objGenFun.RunScript(Me, "$('#divcontent').css('display','');", True)
        Catch ex As Exception
            objGenFun.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & System.Web.HttpContext.Current.Request.RawUrl(), ex, "", "")
        End Try
    End Sub
    ''' <summary>
    ''' Builds the criteria from the six search boxes and the match mode. Each filled box adds one
    ''' AND clause on upper-cased text; the item box alone is matched against description, code and
    ''' alias joined by OR. When validateData returns False nothing else happens here, because it
    ''' has already cleared the repeater and shown the warning.
    ''' </summary>
    Protected Sub BTNfilterData_ServerClick(sender As Object, e As EventArgs) Handles BTNfilterData.ServerClick
        If validateData() Then
            Dim mstrCriteria As String = ""
            ' Clears previous results before searching, so an exception inside GetSearchData
            ' leaves an empty list rather than the rows of the last search.
            rptItemwiseSearch.DataSource = New DataTable
            rptItemwiseSearch.DataBind()
            Dim strOpen As String = ""
            Dim strClose As String = ""
            Dim blnValidMode As Boolean = True
            ' The match modes are: A contains, E ends with, T exact, S starts with. For S and the
            ' item text "para", the item clause becomes " and (upper(meddesc.itc_desc) like
            ' 'PARA%' or upper(meddesc.it_code) like 'PARA%' or upper(meddesc.itc_alias) like
            ' 'PARA%') ".
            Select Case UCase(DRPtextSearchWith.SelectedValue)
                Case "A"
                    strOpen = "like '%"
                    strClose = "%'"
                Case "E"
                    strOpen = "like '%"
                    strClose = "'"
                Case "T"
                    strOpen = "= '"
                    strClose = "'"
                Case "S"
                    strOpen = "like '"
                    strClose = "%'"
                ' An unknown mode leaves both delimiters empty, which would give clauses with no
                ' operator. blnValidMode records this so the criteria can be dropped further down.
                Case Else
                    blnValidMode = False
            End Select
            If Len(Trim(txtItemData.Value)) > 0 Then
                ' Each value is trimmed, upper-cased and has single quotes doubled before it goes
                ' between the delimiters. With mode E, "o'neil" becomes like '%O''NEIL'. The boxes
                ' below get the same treatment.
                mstrCriteria += " and (upper(meddesc.itc_desc) " & strOpen & UCase(Trim(txtItemData.Value)).Replace("'", "''") & strClose & " or "
                mstrCriteria += "  upper(meddesc.it_code) " & strOpen & UCase(Trim(txtItemData.Value)).Replace("'", "''") & strClose & " or "
                mstrCriteria += " upper(meddesc.itc_alias) " & strOpen & UCase(Trim(txtItemData.Value)).Replace("'", "''") & strClose & ") "
            End If
            If Len(Trim(txtBarCode.Value)) > 0 Then
                mstrCriteria += " and (PSTBARCODE.PDN_BARCODE " & strOpen & UCase(Trim(txtBarCode.Value)).Replace("'", "''") & strClose & ") "
            End If
            ' Category, group, generic and manufacturer clauses are each one AND condition on the
            ' upper-cased description column of their table, so every filled box must match at the
            ' same time.
            If Len(Trim(txtItemCategory.Value)) > 0 Then
                mstrCriteria += " and upper(medcategory.mcc_desc) " & strOpen & UCase(Trim(txtItemCategory.Value)).Replace("'", "''") & strClose & " "
            End If
            If Len(Trim(txtItemGroup.Value)) > 0 Then
                mstrCriteria += " and upper(medgroup.mgc_desc) " & strOpen & UCase(Trim(txtItemGroup.Value)).Replace("'", "''") & strClose & " "
            End If
            If Len(Trim(txtItemgeneric.Value)) > 0 Then
                mstrCriteria += " and upper(medgencomb.cmc_desc) " & strOpen & UCase(Trim(txtItemgeneric.Value)).Replace("'", "''") & strClose & " "
            End If
            If Len(Trim(txtItemManufacturer.Value)) > 0 Then
                mstrCriteria += " and upper(medmanuf.mfc_desc) " & strOpen & UCase(Trim(txtItemManufacturer.Value)).Replace("'", "''") & strClose & " "
            End If
            ' With an unknown mode all typed criteria are discarded. The search then runs with
            ' only the supplier clause GetSearchData may add, which returns the unfiltered list
            ' for the store or pharmacy.
            If Not blnValidMode Then
                mstrCriteria = ""
            End If
            ' Any supplier clause is appended inside GetSearchData, after these criteria.
            GetSearchData(mstrCriteria)
        End If
    End Sub

    ''' <summary>
    ''' Shared page method the browser calls with an item code. It returns an HTML fragment
    ''' describing the item, or the string "Error" if anything throws. Only the first row from
    ''' GetManfacturingDetailsWithItemCode is used. The left half holds item master fields plus
    ''' hidden inputs for rates, alias and type flags. The right half holds UOM, generic name,
    ''' expiry, last purchase and sale dates, saleable status, total stock and breakable quantity.
    ''' Session values are read through HttpContext.Current because a shared method has no page
    ''' instance.
    ''' </summary>
    <WebMethod()> _
    Public Shared Function GetManufacurerInfo(ByVal itemcode As String) As String
        Dim result As String = ""
        Dim dtMfDetails As DataTable = New DataTable
        Dim objMfDetails As New StringBuilder
        Dim objItemwisesearchBLL As New ItemWiseSearchBLL
        Try
            dtMfDetails = objItemwisesearchBLL.GetManfacturingDetailsWithItemCode(Trim(itemcode))
            objMfDetails.AppendLine("<table style='width: 100%;' class='RulledTable'>")

            objMfDetails.AppendLine("<tr style='height:20px;'>")
            ' Without a row, the fragment is a single red message cell spanning four columns.
            If dtMfDetails.Rows.Count > 0 Then
                objMfDetails.AppendLine("<td nowrap style='text-align:left;vertical-align: top;width:50%;'>")
                objMfDetails.AppendLine("<table style='width: 100%;'>")
                objMfDetails.AppendLine("<tr style='height:20px;'>")
                objMfDetails.AppendLine("<td nowrap style='text-align:left;vertical-align: middle;'>")
                objMfDetails.AppendLine("Item")
                objMfDetails.AppendLine("</td>")
                objMfDetails.AppendLine("<td style='width:1px;text-align:center;vertical-align: middle;'>")
                objMfDetails.AppendLine("</td>")
                objMfDetails.AppendLine("<td style='font-weight:bold;text-align:left;white-space: initial;vertical-align: middle;'>")
                If Not IsDBNull(dtMfDetails.Rows(0).Item("ITC_DESC")) Then
                    ' Descriptions are trimmed, put in proper case and then HTML-encoded, so
                    ' "PARACETAMOL TAB" is shown as "Paracetamol Tab".
                    objMfDetails.AppendLine(HttpUtility.HtmlEncode(StrConv(Trim(dtMfDetails.Rows(0).Item("ITC_DESC")), VbStrConv.ProperCase)))

                    ' The four rate inputs sit inside the ITC_DESC test, so with a null
                    ' description the fragment contains none of them.
                    If Not IsDBNull(dtMfDetails.Rows(0).Item("LastPurchaseRate")) Then
                        ' Val reads the leading number of the trimmed text and ignores the rest:
                        ' "12.50" gives 12.5, and text with no leading digits gives 0.
                        objMfDetails.AppendLine("   <input type='hidden' id='hdnLastPurchaseRate' value='" & Val(Trim(dtMfDetails.Rows(0).Item("LastPurchaseRate"))) & "' />")
                    Else
                        objMfDetails.AppendLine("   <input type='hidden' id='hdnLastPurchaseRate' value='' />")
                    End If

                    If Not IsDBNull(dtMfDetails.Rows(0).Item("LastSaleRate")) Then
                        objMfDetails.AppendLine("   <input type='hidden' id='hdnLastSaleRate' value='" & Val(Trim(dtMfDetails.Rows(0).Item("LastSaleRate"))) & "' />")
                    Else
                        objMfDetails.AppendLine("   <input type='hidden' id='hdnLastSaleRate' value='' />")
                    End If

                    If Not IsDBNull(dtMfDetails.Rows(0).Item("MRP")) Then
                        ' A zero or non-numeric MRP is written as an empty value rather than 0.
                        ' IIf evaluates both branches, so Val runs twice whichever branch is
                        ' chosen.
                        objMfDetails.AppendLine("   <input type='hidden' id='hdnMRP' value='" & _
                                                IIf(Val(Trim(dtMfDetails.Rows(0).Item("MRP"))) = 0, "", Val(Trim(dtMfDetails.Rows(0).Item("MRP")))) & "' />")
                    Else
                        objMfDetails.AppendLine("   <input type='hidden' id='hdnMRP' value='' />")
                    End If

                    If Not IsDBNull(dtMfDetails.Rows(0).Item("ORIGINALMRP")) Then
                        objMfDetails.AppendLine("   <input type='hidden' id='hdnORIGINALMRP' value='" & _
                                                IIf(Val(Trim(dtMfDetails.Rows(0).Item("ORIGINALMRP"))) = 0, "", Val(Trim(dtMfDetails.Rows(0).Item("ORIGINALMRP")))) & "' />")
                    Else
                        objMfDetails.AppendLine("   <input type='hidden' id='hdnORIGINALMRP' value='' />")
                    End If
                End If
                objMfDetails.AppendLine("</td>")
                objMfDetails.AppendLine("</tr>")

                objMfDetails.AppendLine("<tr style='height:20px;'>")
                objMfDetails.AppendLine("<td nowrap style='text-align:left;vertical-align: middle;'>")
                objMfDetails.AppendLine("Short Name")
                objMfDetails.AppendLine("</td>")
                objMfDetails.AppendLine("<td style='width:1px;text-align:center;vertical-align: middle;'>")
                objMfDetails.AppendLine("</td>")
                objMfDetails.AppendLine("<td style='font-weight:bold;text-align:left;white-space: normal; word-break: break-all;vertical-align: middle;'>")
                If Not IsDBNull(dtMfDetails.Rows(0).Item("ITC_ALIAS")) Then
                    objMfDetails.AppendLine(HttpUtility.HtmlEncode(StrConv(Trim(dtMfDetails.Rows(0).Item("ITC_ALIAS")), VbStrConv.ProperCase)))
                    ' The alias is written both as visible text and as the hidden value,
                    ' HTML-encoded in both places, so a quote in it becomes an entity inside the
                    ' value attribute.
                    objMfDetails.AppendLine("   <input type='hidden' id='hdnItemAlias' value='" & HttpUtility.HtmlEncode(StrConv(Trim(dtMfDetails.Rows(0).Item("ITC_ALIAS")), VbStrConv.ProperCase)) & "' />")
                Else
                    objMfDetails.AppendLine("   <input type='hidden' id='hdnItemAlias' value='' />")
                End If
                If Not IsDBNull(dtMfDetails.Rows(0).Item("MCC_BATCHRQD")) Then
                    ' The batch-required flag is written in proper case, so "y" becomes "Y". A
                    ' null value defaults to N.
                    objMfDetails.AppendLine("   <input type='hidden' id='hdnItemBatchRequired' value='" & StrConv(Trim(dtMfDetails.Rows(0).Item("MCC_BATCHRQD")), VbStrConv.ProperCase) & "' />")
                Else
                    objMfDetails.AppendLine("   <input type='hidden' id='hdnItemBatchRequired' value='N' />")
                End If
                If Not IsDBNull(dtMfDetails.Rows(0).Item("ITC_MRPTYPE")) Then
                    ' The MRP type, purchase type, free type and plain MRP inputs share one rule:
                    ' a value that Val reads as zero, including non-numeric text, is written
                    ' empty.
                    objMfDetails.AppendLine("   <input type='hidden' id='hdnMrpType' value='" & _
                                            IIf(Val(Trim(dtMfDetails.Rows(0).Item("ITC_MRPTYPE"))) = 0, "", Val(Trim(dtMfDetails.Rows(0).Item("ITC_MRPTYPE")))) & "' />")
                Else
                    objMfDetails.AppendLine("   <input type='hidden' id='hdnMrpType' value='' />")
                End If
                If Not IsDBNull(dtMfDetails.Rows(0).Item("ITC_PURTYPE")) Then
                    objMfDetails.AppendLine("   <input type='hidden' id='hdnPurchaseType' value='" & _
                                            IIf(Val(Trim(dtMfDetails.Rows(0).Item("ITC_PURTYPE"))) = 0, "", Val(Trim(dtMfDetails.Rows(0).Item("ITC_PURTYPE")))) & "' />")
                Else
                    objMfDetails.AppendLine("   <input type='hidden' id='hdnPurchaseType' value='' />")
                End If
                If Not IsDBNull(dtMfDetails.Rows(0).Item("ITC_FRETYPE")) Then
                    objMfDetails.AppendLine("   <input type='hidden' id='hdnFreeType' value='" & _
                                            IIf(Val(Trim(dtMfDetails.Rows(0).Item("ITC_FRETYPE"))) = 0, "", Val(Trim(dtMfDetails.Rows(0).Item("ITC_FRETYPE")))) & "' />")
                Else
                    objMfDetails.AppendLine("   <input type='hidden' id='hdnFreeType' value='' />")
                End If
                If Not IsDBNull(dtMfDetails.Rows(0).Item("ITN_MRP")) Then
                    objMfDetails.AppendLine("   <input type='hidden' id='hdnPureMrp' value='" & _
                                            IIf(Val(Trim(dtMfDetails.Rows(0).Item("ITN_MRP"))) = 0, "", Val(Trim(dtMfDetails.Rows(0).Item("ITN_MRP")))) & "' />")
                Else
                    objMfDetails.AppendLine("   <input type='hidden' id='hdnPureMrp' value='' />")
                End If
                objMfDetails.AppendLine("</td>")
                objMfDetails.AppendLine("</tr>")

                objMfDetails.AppendLine("<tr style='height:20px;'>")
                objMfDetails.AppendLine("<td nowrap style='text-align:left;vertical-align: middle;'>")
                objMfDetails.AppendLine("Manufacturer")
                objMfDetails.AppendLine("</td>")
                objMfDetails.AppendLine("<td style='width:1px;text-align:center;vertical-align: middle;'>")
                objMfDetails.AppendLine("</td>")
                objMfDetails.AppendLine("<td style='font-weight:bold;text-align:left;white-space: normal; word-break: break-all;vertical-align: middle;'>")
                If Not IsDBNull(dtMfDetails.Rows(0).Item("MFC_DESC")) Then
                    objMfDetails.AppendLine(HttpUtility.HtmlEncode(StrConv(Trim(dtMfDetails.Rows(0).Item("MFC_DESC")), VbStrConv.ProperCase)))
                End If
                objMfDetails.AppendLine("</td>")
                objMfDetails.AppendLine("</tr>")

                objMfDetails.AppendLine("<tr style='height:20px;'>")
                objMfDetails.AppendLine("<td nowrap style='text-align:left;vertical-align: middle;'>")
                objMfDetails.AppendLine("Type")
                objMfDetails.AppendLine("</td>")
                objMfDetails.AppendLine("<td style='width:1px;text-align:center;vertical-align: middle;'>")
                objMfDetails.AppendLine("</td>")
                objMfDetails.AppendLine("<td style='font-weight:bold;text-align:left;white-space: normal; word-break: break-all;vertical-align: middle;'>")
                If Not IsDBNull(dtMfDetails.Rows(0).Item("MTC_DESC")) Then
                    objMfDetails.AppendLine(StrConv(Trim(dtMfDetails.Rows(0).Item("MTC_DESC")), VbStrConv.ProperCase))
                End If
                objMfDetails.AppendLine("</td>")
                objMfDetails.AppendLine("</tr>")


                objMfDetails.AppendLine("<tr style='height:20px;'>")
                objMfDetails.AppendLine("<td nowrap style='white-space:initial;text-align:left;vertical-align: middle;'>")
                objMfDetails.AppendLine("Pharm.Grouping")
                objMfDetails.AppendLine("</td>")
                objMfDetails.AppendLine("<td style='width:1px;text-align:center;vertical-align: middle;'>")
                objMfDetails.AppendLine("</td>")
                objMfDetails.AppendLine("<td style='font-weight:bold;text-align:left;white-space: normal; word-break: break-all;vertical-align: middle;'>")
                If Not IsDBNull(dtMfDetails.Rows(0).Item("MGC_DESC")) Then
                    objMfDetails.AppendLine(StrConv(Trim(dtMfDetails.Rows(0).Item("MGC_DESC")), VbStrConv.ProperCase))
                End If
                objMfDetails.AppendLine("</td>")
                objMfDetails.AppendLine("</tr>")

                objMfDetails.AppendLine("<tr style='height:20px;'>")
                objMfDetails.AppendLine("<td nowrap style='text-align:left;vertical-align: middle;'>")
                objMfDetails.AppendLine("Tax")
                objMfDetails.AppendLine("</td>")
                objMfDetails.AppendLine("<td style='width:1px;text-align:center;vertical-align: middle;'>")
                objMfDetails.AppendLine("</td>")
                objMfDetails.AppendLine("<td style='font-weight:bold;text-align:left;white-space: normal; word-break: break-all;vertical-align: middle;'>")
                If Not IsDBNull(dtMfDetails.Rows(0).Item("TXC_DESC")) Then
                    objMfDetails.AppendLine(StrConv(Trim(dtMfDetails.Rows(0).Item("TXC_DESC")), VbStrConv.ProperCase))
                End If
                objMfDetails.AppendLine("</td>")
                objMfDetails.AppendLine("</tr>")

                objMfDetails.AppendLine("<tr style='height:20px;'>")
                objMfDetails.AppendLine("<td nowrap style='text-align:left;vertical-align: middle;'>")
                objMfDetails.AppendLine("Category")
                objMfDetails.AppendLine("</td>")
                objMfDetails.AppendLine("<td style='width:1px;text-align:center;vertical-align: middle;'>")
                objMfDetails.AppendLine("</td>")
                objMfDetails.AppendLine("<td style='font-weight:bold;text-align:left;white-space: normal; word-break: break-all;vertical-align: middle;'>")
                If Not IsDBNull(dtMfDetails.Rows(0).Item("MCC_DESC")) Then
                    objMfDetails.AppendLine(HttpUtility.HtmlEncode(StrConv(Trim(dtMfDetails.Rows(0).Item("MCC_DESC")), VbStrConv.ProperCase)))
                End If
                objMfDetails.AppendLine("</td>")
                objMfDetails.AppendLine("</tr>")

                objMfDetails.AppendLine("</table>")
                objMfDetails.AppendLine("</td>")

                objMfDetails.AppendLine("<td nowrap style='text-align:left;vertical-align: top;width:50%;'>")
                objMfDetails.AppendLine("<table style='width: 100%;'>")

                objMfDetails.AppendLine("<tr style='height:20px;'>")
                objMfDetails.AppendLine("<td nowrap style='text-align:left;vertical-align: middle;'>")
                objMfDetails.AppendLine("UOM")
                objMfDetails.AppendLine("</td>")
                objMfDetails.AppendLine("<td style='width:1px;text-align:center;vertical-align: middle;'>")
                objMfDetails.AppendLine("</td>")
                objMfDetails.AppendLine("<td style='font-weight:bold;text-align:left;white-space: initial;vertical-align: middle;'>")
                ' The UOM description is shown in proper case, while the UOM alias goes into a
                ' hidden input in upper case.
                If Not IsDBNull(dtMfDetails.Rows(0).Item("UNC_DESC")) Then
                    objMfDetails.AppendLine(StrConv(Trim(dtMfDetails.Rows(0).Item("UNC_DESC")), VbStrConv.ProperCase))
                End If
                If Not IsDBNull(dtMfDetails.Rows(0).Item("UNC_ALIAS")) Then
                    objMfDetails.AppendLine("   <input type='hidden' id='hdnUNCalias' value='" & _
                                            StrConv(Trim(dtMfDetails.Rows(0).Item("UNC_ALIAS")), VbStrConv.Uppercase) & "' />")
                Else
                    objMfDetails.AppendLine("   <input type='hidden' id='hdnUNCalias' value='' />")
                End If
                objMfDetails.AppendLine("</td>")
                objMfDetails.AppendLine("</tr>")

                objMfDetails.AppendLine("<tr style='height:20px;'>")
                objMfDetails.AppendLine("<td nowrap style='text-align:left;vertical-align: middle;'>")
                objMfDetails.AppendLine("Generic")
                objMfDetails.AppendLine("</td>")
                objMfDetails.AppendLine("<td style='width:1px;text-align:center;vertical-align: middle;'>")
                objMfDetails.AppendLine("</td>")
                objMfDetails.AppendLine("<td style='font-weight:bold;text-align:left;white-space: normal;vertical-align: middle;'>")
                If Not IsDBNull(dtMfDetails.Rows(0).Item("CMC_DESC")) Then
                    objMfDetails.AppendLine(StrConv(Trim(dtMfDetails.Rows(0).Item("CMC_DESC")), VbStrConv.ProperCase))
                Else
                    objMfDetails.AppendLine("")
                End If
                objMfDetails.AppendLine("</td>")
                objMfDetails.AppendLine("</tr>")

                ' The expiry and date rows come from GetBaseDateDetails, a table of INFODESC keys
                ' with FILTEREDINFO values for the item and the session HoCode. strExpiry stays
                ' empty unless a maximum expiry date is found, and then the Status cell shows
                ' nothing.
                Dim strExpiry As String = ""
                Dim dtExpiryDateDetails As DataTable = New DataTable
                Dim dtInnerExpiryDateDetails As DataTable = New DataTable

                Dim objGenfunc As New GenFunction
                Dim dtSelectedDate As Date
                dtExpiryDateDetails = objItemwisesearchBLL.GetBaseDateDetails(Trim(itemcode), Trim(Current.Session("HoCode")))
                If dtExpiryDateDetails.Rows.Count() > 0 Then
                    Dim dtTempExpiryDateOne As Date
                    Dim dtTempExpiryDateTwo As Date

                    ' For a Date, Nothing is the default DateTime value. The comparisons with
                    ' Nothing below therefore test whether a date was parsed.
                    dtSelectedDate = Nothing
                    dtTempExpiryDateOne = Nothing
                    dtTempExpiryDateTwo = Nothing

                    ' Two keys may each hold a maximum expiry, and only the first row of each key
                    ' is read. A value that does not parse as dd/MM/yyyy throws, which sends the
                    ' whole method to its handler and returns "Error" instead of the panel.
                    If dtExpiryDateDetails.Select("INFODESC='MAXEXPIRYPSTDT'").Count > 0 Then
                        dtInnerExpiryDateDetails = New DataTable
                        dtInnerExpiryDateDetails = dtExpiryDateDetails.Select("INFODESC='MAXEXPIRYPSTDT'").CopyToDataTable()
                        If Not IsDBNull(dtInnerExpiryDateDetails.Rows(0).Item("FILTEREDINFO")) Then
                            If Not objGenfunc.ConvertToDate(dtInnerExpiryDateDetails.Rows(0).Item("FILTEREDINFO"), dtTempExpiryDateOne, "dd/MM/yyyy") Then
                                'CONVERSATION NOT SUCCEED FOR EXPIRY DATE
                                Throw New Exception("Date Conversion Error")
                            End If
                        End If
                    End If
                    If dtExpiryDateDetails.Select("INFODESC='MAXEXPIRYPHDT'").Count > 0 Then
                        dtInnerExpiryDateDetails = New DataTable
                        dtInnerExpiryDateDetails = dtExpiryDateDetails.Select("INFODESC='MAXEXPIRYPHDT'").CopyToDataTable()
                        If Not IsDBNull(dtInnerExpiryDateDetails.Rows(0).Item("FILTEREDINFO")) Then
                            If Not objGenfunc.ConvertToDate(dtInnerExpiryDateDetails.Rows(0).Item("FILTEREDINFO"), dtTempExpiryDateTwo, "dd/MM/yyyy") Then
                                'CONVERSATION NOT SUCCEED FOR EXPIRY DATE
                                Throw New Exception("Date Conversion Error")
                            End If
                        End If
                    End If

                    ' Picks the later of the two expiry dates when both parsed, the one that
                    ' parsed when only one did, and leaves the selection empty when neither did.
                    If dtTempExpiryDateTwo <> Nothing And dtTempExpiryDateOne <> Nothing Then
                        If dtTempExpiryDateOne > dtTempExpiryDateTwo Then
                            dtSelectedDate = dtTempExpiryDateOne
                        Else
                            dtSelectedDate = dtTempExpiryDateTwo
                        End If
                    ElseIf dtTempExpiryDateTwo = Nothing And dtTempExpiryDateOne <> Nothing Then
                        dtSelectedDate = dtTempExpiryDateOne
                    ElseIf dtTempExpiryDateTwo <> Nothing And dtTempExpiryDateOne = Nothing Then
                        dtSelectedDate = dtTempExpiryDateTwo
                    End If
                End If

                objMfDetails.AppendLine("<tr style='height:20px;'>")
                objMfDetails.AppendLine("<td nowrap style='white-space:initial;text-align:left;vertical-align: middle;'>")
                objMfDetails.AppendLine("Expiry date(max)")
                objMfDetails.AppendLine("</td>")
                objMfDetails.AppendLine("<td style='width:1px;text-align:center;vertical-align: middle;'>")
                objMfDetails.AppendLine("</td>")
                objMfDetails.AppendLine("<td style='font-weight:bold;text-align:left;white-space: normal; word-break: break-all;vertical-align: middle;width:50%;'>")


                ' When no expiry date was found, the cell gets an empty red span and the Status
                ' row below stays blank.
                If dtSelectedDate <> Nothing Then
                    objMfDetails.AppendLine(objGenfunc.GetDateString(dtSelectedDate, "dd/MM/yyyy"))
                    ' Compared with the server's current date: an expiry falling today still
                    ' counts as Saleable, and one from yesterday is Not Saleable.
                    If dtSelectedDate >= Now.Date Then
                        strExpiry = "Saleable"
                    Else
                        strExpiry = "Not Saleable"
                    End If
                Else
                    objMfDetails.AppendLine("<span style='color:red;font-weight:normal;'></span")
                End If
                objMfDetails.AppendLine("</td>")
                objMfDetails.AppendLine("</tr>")

                ' This variable is reused for the last purchase date, then the last sale date. It
                ' is set back to Nothing before each reuse so one date is never shown under the
                ' next label.
                Dim dtLastPurchaseDate As Date = Nothing
                If dtExpiryDateDetails.Select("INFODESC='LASTPURDT'").Count > 0 Then
                    dtInnerExpiryDateDetails = New DataTable
                    dtInnerExpiryDateDetails = dtExpiryDateDetails.Select("INFODESC='LASTPURDT'").CopyToDataTable()
                    If Not IsDBNull(dtInnerExpiryDateDetails.Rows(0).Item("FILTEREDINFO")) Then
                        If Not objGenfunc.ConvertToDate(dtInnerExpiryDateDetails.Rows(0).Item("FILTEREDINFO"), dtLastPurchaseDate, "dd/MM/yyyy") Then
                            'CONVERSATION NOT SUCCEED FOR purchase DATE
                            Throw New Exception("Date Conversion Error")
                        End If
                    End If
                Else
                    ' When the key is absent, an empty span is written ahead of the row. The row
                    ' itself then shows Not Available.
                    objMfDetails.AppendLine("<span style='color:red;font-weight:normal;'></span")
                End If

                objMfDetails.AppendLine("<tr style='height:20px;'>")
                objMfDetails.AppendLine("<td nowrap style='text-align:left;white-space:normal;word-break:break-all;vertical-align: middle;'>")
                objMfDetails.AppendLine("Last purchase date")
                objMfDetails.AppendLine("</td>")
                objMfDetails.AppendLine("<td style='width:1px;text-align:center;vertical-align: middle;'>")
                objMfDetails.AppendLine("</td>")
                objMfDetails.AppendLine("<td style='font-weight:bold;text-align:left;white-space: normal; word-break: break-all;vertical-align: middle;width:50%;'>")
                ' A missing or null last purchase date shows a red "Not Available". The last sale
                ' date below shows an empty span instead.
                If dtLastPurchaseDate <> Nothing Then
                    objMfDetails.AppendLine(objGenfunc.GetDateString(dtLastPurchaseDate, "dd/MM/yyyy"))
                Else
                    objMfDetails.AppendLine("<span style='color:red;font-weight:normal;'>Not Available</span")
                End If
                objMfDetails.AppendLine("</td>")
                objMfDetails.AppendLine("</tr>")

                dtLastPurchaseDate = Nothing
                ' Follows the same parse-or-throw rule as the purchase date, reading the
                ' LASTSALEDT key.
                If dtExpiryDateDetails.Select("INFODESC='LASTSALEDT'").Count > 0 Then
                    dtInnerExpiryDateDetails = New DataTable
                    dtInnerExpiryDateDetails = dtExpiryDateDetails.Select("INFODESC='LASTSALEDT'").CopyToDataTable()
                    If Not IsDBNull(dtInnerExpiryDateDetails.Rows(0).Item("FILTEREDINFO")) Then
                        If Not objGenfunc.ConvertToDate(dtInnerExpiryDateDetails.Rows(0).Item("FILTEREDINFO"), dtLastPurchaseDate, "dd/MM/yyyy") Then
                            'CONVERSATION NOT SUCCEED FOR purchase DATE
                            Throw New Exception("Date Conversion Error")
                        End If
                    End If
                Else
                    objMfDetails.AppendLine("<span style='color:red;font-weight:normal;'></span")
                End If

                objMfDetails.AppendLine("<tr style='height:20px;'>")
                objMfDetails.AppendLine("<td nowrap style='white-space:initial;text-align:left;vertical-align: middle;'>")
                objMfDetails.AppendLine("Last sales date")
                objMfDetails.AppendLine("</td>")
                objMfDetails.AppendLine("<td style='width:1px;text-align:center;vertical-align: middle;'>")
                objMfDetails.AppendLine("</td>")
                objMfDetails.AppendLine("<td style='font-weight:bold;text-align:left;white-space: normal; word-break: break-all;vertical-align: middle;width:50%;'>")
                If dtLastPurchaseDate <> Nothing Then
                    objMfDetails.AppendLine(objGenfunc.GetDateString(dtLastPurchaseDate, "dd/MM/yyyy"))
                Else
                    objMfDetails.AppendLine("<span style='color:red;font-weight:normal;'></span")
                End If
                objMfDetails.AppendLine("</td>")
                objMfDetails.AppendLine("</tr>")
                dtLastPurchaseDate = Nothing
                objMfDetails.AppendLine("<tr style='height:20px;'>")
                objMfDetails.AppendLine("<td nowrap style='text-align:left;vertical-align: middle;'>")
                objMfDetails.AppendLine("Status")
                objMfDetails.AppendLine("</td>")
                objMfDetails.AppendLine("<td style='width:1px;text-align:center;vertical-align: middle;'>")
                objMfDetails.AppendLine("</td>")
                objMfDetails.AppendLine("<td style='font-weight:bold;text-align:left;white-space: normal; word-break: break-all;vertical-align: middle;width:50%;'>")
                ' Status shows Saleable, Not Saleable, or nothing when no expiry date was found.
                If Len(strExpiry) > 0 Then
                    objMfDetails.AppendLine(strExpiry)
                Else
                    objMfDetails.AppendLine("<span style='color:red;font-weight:normal;'></span")
                End If
                dtLastPurchaseDate = Nothing
                ' The total stock hidden input is written inside the Status cell. It is 0 when the
                ' key is missing or its value is null, and Val turns non-numeric text into 0.
                If dtExpiryDateDetails.Select("INFODESC='TOTALSTOCK'").Count > 0 Then
                    dtInnerExpiryDateDetails = New DataTable
                    dtInnerExpiryDateDetails = dtExpiryDateDetails.Select("INFODESC='TOTALSTOCK'").CopyToDataTable()
                    If Not IsDBNull(dtInnerExpiryDateDetails.Rows(0).Item("FILTEREDINFO")) Then
                        objMfDetails.AppendLine("   <input type='hidden' id='hdnTotalStock' value='" & Val(Trim(dtInnerExpiryDateDetails.Rows(0).Item("FILTEREDINFO"))) & "' />")
                    Else
                        objMfDetails.AppendLine("   <input type='hidden' id='hdnTotalStock' value='0' />")
                    End If
                Else
                    objMfDetails.AppendLine("   <input type='hidden' id='hdnTotalStock' value='0' />")
                End If
                objMfDetails.AppendLine("</td>")
                objMfDetails.AppendLine("</tr>")

                dtLastPurchaseDate = Nothing
                objMfDetails.AppendLine("<tr style='height:20px;'>")
                objMfDetails.AppendLine("<td nowrap style='text-align:left;vertical-align: middle;'>")
                objMfDetails.AppendLine("Breakable Qty")
                objMfDetails.AppendLine("</td>")
                objMfDetails.AppendLine("<td style='width:1px;text-align:center;vertical-align: middle;'>")
                objMfDetails.AppendLine("</td>")
                objMfDetails.AppendLine("<td style='font-weight:bold;text-align:left;white-space: normal; word-break: break-all;vertical-align: middle;width:50%;'>")
                ' A zero breakable quantity shows NA; other values are written as returned. The
                ' column value is an Object compared with "0" under late binding, so a numeric
                ' zero matches too.
                If dtMfDetails.Rows(0).Item("ITN_BREAKQTY") <> "0" Then
                    objMfDetails.AppendLine(dtMfDetails.Rows(0).Item("ITN_BREAKQTY"))
                Else
                    objMfDetails.AppendLine("NA")
                End If

                objMfDetails.AppendLine("</td>")
                objMfDetails.AppendLine("</tr>")

                objMfDetails.AppendLine("</table>")
                objMfDetails.AppendLine("</td>")
            Else
                ' This branch still closes the outer row and table below, so the caller always
                ' receives one complete table.
                objMfDetails.AppendLine("<td style='color:red;' colspan='4'>")
                objMfDetails.AppendLine("Manufacturer details not found")
                objMfDetails.AppendLine("</td>")
            End If
            objMfDetails.AppendLine("</tr>")
            objMfDetails.AppendLine("</table>")
            result = objMfDetails.ToString()

            Return result
        Catch ex As Exception
            Dim objGenFun1 As GenFunction = New GenFunction()
            ' A fresh GenFunction is built here because a shared method cannot use the page's
            ' field.
            objGenFun1.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & Current.Request.RawUrl(), ex, "", "")
            Return "Error"
        End Try
    End Function
    ''' <summary>
    ''' Shared page method returning an HTML list of distributors for the item. It renders only the
    ''' SUPPLIER rows of GetBaseDateDetails, for the item and the session HoCode. On any exception
    ''' it logs and returns an empty string, where GetManufacurerInfo returns "Error".
    ''' </summary>
    <WebMethod()> _
    Public Shared Function GetExpiryAndSuppliersInfo(ByVal itemcode As String) As String
        Dim result As String = ""
        Dim dtMfDetails As DataTable = New DataTable
        Dim objMfDetails As New StringBuilder
        Dim objGenfunc As New GenFunction
        Dim dtSupplierDetails As DataTable = New DataTable

        Try
            Dim objItemwisesearchBLL As New ItemWiseSearchBLL

            dtMfDetails = objItemwisesearchBLL.GetBaseDateDetails(Trim(itemcode), Trim(Current.Session("HoCode")))
            objMfDetails.AppendLine("<table style='width: 100%;' class='RulledTable'>")
            If dtMfDetails.Rows.Count > 0 Then
                ' Each SUPPLIER row with a non-null FILTEREDINFO becomes a numbered line in proper
                ' case. Without any SUPPLIER rows, a Distributor(s) heading and "No details found"
                ' are written. When GetBaseDateDetails returns no rows at all, only the heading
                ' appears.
                If dtMfDetails.Select("INFODESC='SUPPLIER'").Count > 0 Then
                    dtSupplierDetails = New DataTable
                    dtSupplierDetails = dtMfDetails.Select("INFODESC='SUPPLIER'").CopyToDataTable
                    If dtSupplierDetails.Rows.Count > 0 Then
                        objMfDetails.AppendLine("<tr style='height:20px;'>")
                        objMfDetails.AppendLine("<td colspan='3' nowrap style='text-align:left;vertical-align: middle;'>")
                        objMfDetails.AppendLine("<table style='width: 100%;'>")
                        For index As Integer = 0 To dtSupplierDetails.Rows.Count - 1
                            If Not IsDBNull(dtSupplierDetails.Rows(index).Item("FILTEREDINFO")) Then
                                objMfDetails.AppendLine("<tr style='height:20px;'>")
                                objMfDetails.AppendLine("<td nowrap style='text-align:left;vertical-align: middle;width:5px !important;'>")
                                ' Numbers come from the row index, so a skipped null row leaves a
                                ' gap: with a null second row, the others show as "1." and "3.".
                                objMfDetails.AppendLine("" & (index + 1).ToString() & ". ")
                                objMfDetails.AppendLine("</td>")
                                objMfDetails.AppendLine("<td style='text-align:left;white-space: normal; word-break: break-all;vertical-align: middle;'>")
                                objMfDetails.AppendLine(StrConv(Trim(dtSupplierDetails.Rows(index).Item("FILTEREDINFO")), VbStrConv.ProperCase))
                                objMfDetails.AppendLine("</td>")
                                objMfDetails.AppendLine("</tr>")
                            End If
                        Next
                        objMfDetails.AppendLine("</table>")
                        objMfDetails.AppendLine("</td>")
                        objMfDetails.AppendLine("</tr>")
                    End If
                Else
                    objMfDetails.AppendLine("<tr>")
                    objMfDetails.AppendLine("<td style='color:#000;' colspan='4'>")
                    objMfDetails.AppendLine("<span style='font-weight: bold;    border-bottom: 1px solid #ccc;    padding-bottom: 2px;'>Distributor(s)<span>")
                    objMfDetails.AppendLine("</td>")
                    objMfDetails.AppendLine("</tr>")
                    objMfDetails.AppendLine("<tr>")
                    objMfDetails.AppendLine("<td style='color:#000;' colspan='4'>")
                    objMfDetails.AppendLine("<span style='padding-bottom: 2px;color:#92253d;'>No details found<span>")
                    objMfDetails.AppendLine("</td>")
                    objMfDetails.AppendLine("</tr>")
                End If
            Else
                objMfDetails.AppendLine("<tr>")
                objMfDetails.AppendLine("<td style='color:#000;' colspan='4'>")
                objMfDetails.AppendLine("<span style='font-weight: bold;    border-bottom: 1px solid #ccc;    padding-bottom: 2px;'>Distributor(s)<span>")
                objMfDetails.AppendLine("</td>")
                objMfDetails.AppendLine("</tr>")

            End If
            ' The closing tag is written on every successful path, so the fragment is always
            ' exactly one table.
            objMfDetails.AppendLine("</table>")
            result = objMfDetails.ToString()
            Return result
        Catch ex As Exception
            objGenfunc.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & Current.Request.RawUrl(), ex, "", "")
            Return ""
        End Try
    End Function
    ''' <summary>
    ''' Shared page method returning a rate-and-stock panel. The first four rows hold spans with
    ''' fixed ids (spnLastPurchaseRate, spnLastSaleRate, spnMRP and spnTotalStock) that this method
    ''' leaves empty. Stock thresholds follow only when GetMaxMinReorderStocks returns a row. Errors
    ''' are logged and give an empty string.
    ''' </summary>
    <WebMethod()> _
    Public Shared Function GetRateAndStock(ByVal itemcode As String) As String

        Dim result As String = ""
        Dim dtMfDetails As DataTable = New DataTable
        Dim objMfDetails As New StringBuilder
        Dim objGenfunc As New GenFunction
        Try
            Dim objItemwisesearchBLL As New ItemWiseSearchBLL
            objMfDetails.AppendLine("<table style='width: 100%;' class='RulledTable'>")
            objMfDetails.AppendLine("<tr style='height:20px;'>")
            objMfDetails.AppendLine("<td nowrap style='text-align:left;vertical-align: middle;white-space:initial;'>")
            objMfDetails.AppendLine("Last purchase rate")
            objMfDetails.AppendLine("</td>")
            objMfDetails.AppendLine("<td style='width:1px;text-align:center;vertical-align: middle;'>")
            objMfDetails.AppendLine("</td>")
            objMfDetails.AppendLine("<td style='font-weight:bold;text-align:right;white-space: normal; word-break: break-all;vertical-align: middle;width:50%;'>")
            objMfDetails.AppendLine("<span id='spnLastPurchaseRate'></span")
            objMfDetails.AppendLine("</td>")
            objMfDetails.AppendLine("</tr>")

            objMfDetails.AppendLine("<tr style='height:20px;'>")
            objMfDetails.AppendLine("<td nowrap style='text-align:left;vertical-align: middle;'>")
            objMfDetails.AppendLine("Last sale rate")
            objMfDetails.AppendLine("</td>")
            objMfDetails.AppendLine("<td style='width:1px;text-align:center;vertical-align: middle;'>")
            objMfDetails.AppendLine("</td>")
            objMfDetails.AppendLine("<td style='font-weight:bold;text-align:right;white-space: normal; word-break: break-all;vertical-align: middle;width:50%;'>")
            objMfDetails.AppendLine("<span id='spnLastSaleRate'></span")
            objMfDetails.AppendLine("</td>")
            objMfDetails.AppendLine("</tr>")

            objMfDetails.AppendLine("<tr style='height:20px;'>")
            objMfDetails.AppendLine("<td nowrap style='text-align:left;vertical-align: middle;'>")
            objMfDetails.AppendLine("MRP")
            objMfDetails.AppendLine("</td>")
            objMfDetails.AppendLine("<td style='width:1px;text-align:center;vertical-align: middle;'>")
            objMfDetails.AppendLine("</td>")
            objMfDetails.AppendLine("<td style='font-weight:bold;text-align:right;white-space: normal; word-break: break-all;vertical-align: middle;width:50%;'>")
            objMfDetails.AppendLine("<span id='spnMRP'></span")
            objMfDetails.AppendLine("</td>")
            objMfDetails.AppendLine("</tr>")

            objMfDetails.AppendLine("<tr style='height:20px;'>")
            objMfDetails.AppendLine("<td nowrap style='text-align:left;vertical-align: middle;'>")
            objMfDetails.AppendLine("Total stock")
            objMfDetails.AppendLine("</td>")
            objMfDetails.AppendLine("<td style='width:1px;text-align:center;vertical-align: middle;'>")
            objMfDetails.AppendLine("</td>")
            objMfDetails.AppendLine("<td style='font-weight:bold;text-align:right;white-space: normal; word-break: break-all;vertical-align: middle;width:50%;'>")
            objMfDetails.AppendLine("<span id='spnTotalStock'></span")
            objMfDetails.AppendLine("</td>")
            objMfDetails.AppendLine("</tr>")
            ' The store comes only from the session StoreCounter, with no fallback to a request
            ' value as in GetSearchData.
            dtMfDetails = objItemwisesearchBLL.GetMaxMinReorderStocks(Trim(itemcode), Trim(Current.Session("StoreCounter")), "")
            If dtMfDetails.Rows.Count > 0 Then
                ' A thin bordered row separates the rate rows from the threshold rows.
                objMfDetails.AppendLine("<tr style='height:10px;'>")
                objMfDetails.AppendLine("<td colspan='3' nowrap style='text-align:left;vertical-align: middle;border-bottom: 1px solid #ccc;padding-bottom:5px;'>")
                objMfDetails.AppendLine("</td>")
                objMfDetails.AppendLine("</tr>")
                objMfDetails.AppendLine("<tr style='height:20px;'>")
                objMfDetails.AppendLine("<td nowrap style='text-align:left;vertical-align: middle;'>")
                objMfDetails.AppendLine("Maximum stock")
                objMfDetails.AppendLine("</td>")
                objMfDetails.AppendLine("<td style='width:1px;text-align:center;vertical-align: middle;'>")
                objMfDetails.AppendLine("</td>")
                objMfDetails.AppendLine("<td style='font-weight:bold;text-align:right;white-space: normal; word-break: break-all;vertical-align: middle;width:50%;'>")
                ' Each threshold is rounded to a whole number by Math.Round, which rounds halves
                ' to even: 12.5 gives 12 and 13.5 gives 14. A result of 0, such as from 0.4, is
                ' shown blank, and a null leaves the cell empty. The same rule applies to all five
                ' thresholds.
                If Not IsDBNull(dtMfDetails.Rows(0).Item("maxStock")) Then
                    objMfDetails.AppendLine(IIf(Math.Round(dtMfDetails.Rows(0).Item("maxStock"), 0) = 0, "", Math.Round(dtMfDetails.Rows(0).Item("maxStock"), 0)))
                End If
                objMfDetails.AppendLine("</td>")
                objMfDetails.AppendLine("</tr>")

                objMfDetails.AppendLine("<tr style='height:20px;'>")
                objMfDetails.AppendLine("<td nowrap style='text-align:left;vertical-align: middle;'>")
                objMfDetails.AppendLine("Minimum stock")
                objMfDetails.AppendLine("</td>")
                objMfDetails.AppendLine("<td style='width:1px;text-align:center;vertical-align: middle;'>")
                objMfDetails.AppendLine("</td>")
                objMfDetails.AppendLine("<td style='font-weight:bold;text-align:right;white-space: normal; word-break: break-all;vertical-align: middle;width:50%;'>")
                If Not IsDBNull(dtMfDetails.Rows(0).Item("minStock")) Then
                    objMfDetails.AppendLine(IIf(Math.Round(dtMfDetails.Rows(0).Item("minStock"), 0) = 0, "", Math.Round(dtMfDetails.Rows(0).Item("minStock"), 0)))
                End If
                objMfDetails.AppendLine("</td>")
                objMfDetails.AppendLine("</tr>")

                objMfDetails.AppendLine("<tr style='height:20px;'>")
                objMfDetails.AppendLine("<td nowrap style='text-align:left;vertical-align: middle;'>")
                objMfDetails.AppendLine("Reorder level Minimum")
                objMfDetails.AppendLine("</td>")
                objMfDetails.AppendLine("<td style='width:1px;text-align:center;vertical-align: middle;'>")
                objMfDetails.AppendLine("</td>")
                objMfDetails.AppendLine("<td style='font-weight:bold;text-align:right;white-space: normal; word-break: break-all;vertical-align: middle;width:50%;'>")
                If Not IsDBNull(dtMfDetails.Rows(0).Item("minReordLevel")) Then
                    objMfDetails.AppendLine(IIf(Math.Round(dtMfDetails.Rows(0).Item("minReordLevel"), 0) = 0, "", Math.Round(dtMfDetails.Rows(0).Item("minReordLevel"), 0)))
                End If
                objMfDetails.AppendLine("</td>")
                objMfDetails.AppendLine("</tr>")

                objMfDetails.AppendLine("<tr style='height:20px;'>")
                objMfDetails.AppendLine("<td nowrap style='text-align:left;vertical-align: middle;'>")
                objMfDetails.AppendLine("Reorder level Medium")
                objMfDetails.AppendLine("</td>")
                objMfDetails.AppendLine("<td style='width:1px;text-align:center;vertical-align: middle;'>")
                objMfDetails.AppendLine("</td>")
                objMfDetails.AppendLine("<td style='font-weight:bold;text-align:right;white-space: normal; word-break: break-all;vertical-align: middle;width:50%;'>")
                If Not IsDBNull(dtMfDetails.Rows(0).Item("medReordLevel")) Then
                    objMfDetails.AppendLine(IIf(Math.Round(dtMfDetails.Rows(0).Item("medReordLevel"), 0) = 0, "", Math.Round(dtMfDetails.Rows(0).Item("medReordLevel"), 0)))
                End If
                objMfDetails.AppendLine("</td>")
                objMfDetails.AppendLine("</tr>")

                objMfDetails.AppendLine("<tr style='height:20px;'>")
                objMfDetails.AppendLine("<td nowrap style='text-align:left;vertical-align: middle;'>")
                objMfDetails.AppendLine("Reorder level Maximum")
                objMfDetails.AppendLine("</td>")
                objMfDetails.AppendLine("<td style='width:1px;text-align:center;vertical-align: middle;'>")
                objMfDetails.AppendLine("</td>")
                objMfDetails.AppendLine("<td style='font-weight:bold;text-align:right;white-space: normal; word-break: break-all;vertical-align: middle;width:50%;'>")
                If Not IsDBNull(dtMfDetails.Rows(0).Item("maxReordLevel")) Then
                    objMfDetails.AppendLine(IIf(Math.Round(dtMfDetails.Rows(0).Item("maxReordLevel"), 0) = 0, "", Math.Round(dtMfDetails.Rows(0).Item("maxReordLevel"), 0)))
                End If
                objMfDetails.AppendLine("</td>")
                objMfDetails.AppendLine("</tr>")

                objMfDetails.AppendLine("<tr style='height:20px;'>")
                objMfDetails.AppendLine("<td nowrap style='text-align:left;vertical-align: middle;'>")
                objMfDetails.AppendLine("Reorder quantity")
                objMfDetails.AppendLine("</td>")
                objMfDetails.AppendLine("<td style='width:1px;text-align:center;vertical-align: middle;'>")
                objMfDetails.AppendLine("</td>")
                objMfDetails.AppendLine("<td style='font-weight:bold;text-align:right;white-space: normal; word-break: break-all;vertical-align: middle;width:50%;'>")
                If Not IsDBNull(dtMfDetails.Rows(0).Item("reOrderStock")) Then
                    objMfDetails.AppendLine(IIf(Math.Round(dtMfDetails.Rows(0).Item("reOrderStock"), 0) = 0, "", Math.Round(dtMfDetails.Rows(0).Item("reOrderStock"), 0)))
                End If
                objMfDetails.AppendLine("</td>")
                objMfDetails.AppendLine("</tr>")

            End If
            objMfDetails.AppendLine("</table>")

            result = objMfDetails.ToString()
            Return result
        Catch ex As Exception
            objGenfunc.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & Current.Request.RawUrl(), ex, "", "")
            Return ""
        End Try
    End Function
    ''' <summary>
    ''' Shared page method listing the item's stock for each outlet or store, using the item code
    ''' and the session HoCode. It writes a header row, then one numbered row for each entry whose
    ''' type, name and quantity are all non-null. With no rows it writes a Stock Details heading and
    ''' "No details found". Errors are logged and give an empty string.
    ''' </summary>
    <WebMethod()> _
    Public Shared Function GetStockInfo(ByVal itemcode As String) As String
        Dim result As String = ""
        Dim dtMfDetails As DataTable = New DataTable
        Dim objMfDetails As New StringBuilder
        Dim objGenfunc As New GenFunction
        Try

            Dim objItemwisesearchBLL As New ItemWiseSearchBLL

            dtMfDetails = objItemwisesearchBLL.GetStockDetails(Trim(itemcode), Trim(Current.Session("HoCode")))
            objMfDetails.AppendLine("<table style='width: 100%;' class='RulledTable'>")
            If dtMfDetails.Rows.Count > 0 Then

                objMfDetails.AppendLine("<tr style='height:20px;font-size: 12px;background-color: #CDDC39;'>")
                objMfDetails.AppendLine("<td nowrap style='text-align:Center;vertical-align: middle;font-weight:bold;'>")
                objMfDetails.AppendLine("Sl#")
                objMfDetails.AppendLine("</td>")
                objMfDetails.AppendLine("<td nowrap style='text-align:left;vertical-align: middle;font-weight:bold;'>")
                objMfDetails.AppendLine("Type")
                objMfDetails.AppendLine("</td>")
                objMfDetails.AppendLine("<td nowrap style='text-align:left;vertical-align: middle;font-weight:bold;'>")
                objMfDetails.AppendLine("Outlet/Store")
                objMfDetails.AppendLine("</td>")
                objMfDetails.AppendLine("<td nowrap style='text-align:right;vertical-align: middle;font-weight:bold;white-space:initial;'>")
                objMfDetails.AppendLine("Total Stock")
                objMfDetails.AppendLine("(Incl. Loose Qty)")
                objMfDetails.AppendLine("</td>")
                objMfDetails.AppendLine("</tr>")
                ' Numbering uses the row index, so rows skipped for null values leave gaps in the
                ' sequence.
                For index As Integer = 0 To dtMfDetails.Rows.Count - 1
                    If Not IsDBNull(dtMfDetails.Rows(index).Item("OStype")) AndAlso Not IsDBNull(dtMfDetails.Rows(index).Item("OSname")) AndAlso Not IsDBNull(dtMfDetails.Rows(index).Item("Qty")) Then
                        objMfDetails.AppendLine("<tr style='height:20px;'>")
                        objMfDetails.AppendLine("<td nowrap style='text-align:center;vertical-align: middle;width:30px !important;'>")
                        objMfDetails.AppendLine("" & (index + 1).ToString() & ". ")
                        objMfDetails.AppendLine("</td>")
                        objMfDetails.AppendLine("<td style='text-align:left;white-space: normal; width:50px !important;word-break: break-all;vertical-align: middle;'>")
                        objMfDetails.AppendLine(StrConv(Trim(dtMfDetails.Rows(index).Item("OStype")), VbStrConv.ProperCase))

                        objMfDetails.AppendLine("</td>")
                        objMfDetails.AppendLine("<td style='text-align:left;white-space: normal; word-break: break-all;vertical-align: middle;'>")
                        objMfDetails.AppendLine(StrConv(Trim(dtMfDetails.Rows(index).Item("OSname")), VbStrConv.ProperCase))
                        objMfDetails.AppendLine("</td>")
                        objMfDetails.AppendLine("<td style='text-align:right;white-space: normal; word-break: break-all;vertical-align: middle;background-color: rgba(205, 220, 57, 0.77);font-size: 14px; font-weight:bold;'>")
                        ' The quantity is converted with CDbl and then to text, so trailing zeros
                        ' drop: a stored 10.50 is shown as 10.5.
                        objMfDetails.AppendLine(CDbl(dtMfDetails.Rows(index).Item("Qty")))
                        objMfDetails.AppendLine("</td>")
                        objMfDetails.AppendLine("</tr>")
                    End If
                Next
            Else
                objMfDetails.AppendLine("<tr>")
                objMfDetails.AppendLine("<td style='color:#000;' colspan='4'>")
                objMfDetails.AppendLine("<span style='font-weight: bold;    border-bottom: 1px solid #ccc;    padding-bottom: 2px;'>Stock Details<span>")
                objMfDetails.AppendLine("</td>")
                objMfDetails.AppendLine("</tr>")
                objMfDetails.AppendLine("<tr>")
                objMfDetails.AppendLine("<td style='color:#000;' colspan='4'>")
                objMfDetails.AppendLine("<span style='padding-bottom: 2px;color:#92253d;'>No details found<span>")
                objMfDetails.AppendLine("</td>")
                objMfDetails.AppendLine("</tr>")
            End If
            objMfDetails.AppendLine("</table>")
            result = objMfDetails.ToString()
            Return result
        Catch ex As Exception
            objGenfunc.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & Current.Request.RawUrl(), ex, "", "")
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Empties the results and reruns the paging and first-row scripts so the client view matches
    ''' the empty repeater. The last script removes every table inside the parent element of
    ''' trDetails.
    ''' </summary>
    Protected Sub btnclearRepter_Click(sender As Object, e As EventArgs) Handles btnclearRepter.Click
        rptItemwiseSearch.DataSource = New DataTable
        rptItemwiseSearch.DataBind()
        objGenFun.RunScript(Me, "setPageNation();", True)
        objGenFun.RunScript(Me, "clickfirstrow();", True)
        objGenFun.RunScript(Me, "$('#trDetails').parent().find('table').remove()", True)
    End Sub

    ''' <summary>
    ''' Returns True unless all six search boxes are blank or whitespace. In that case it clears the
    ''' repeater, shows a warning through the page's ShowError script, focuses the item box and
    ''' returns False, so BTNfilterData_ServerClick skips the search.
    ''' </summary>
    Private Function validateData() As Boolean
        validateData = True
        ' And does not short-circuit, so all six lengths are evaluated. The result is the same as
        ' with AndAlso, since every operand is a simple comparison.
        If Len(Trim(txtItemData.Value)) <= 0 And Len(Trim(txtBarCode.Value)) <= 0 And Len(Trim(txtItemCategory.Value)) <= 0 And Len(Trim(txtItemGroup.Value)) <= 0 And Len(Trim(txtItemgeneric.Value)) <= 0 And Len(Trim(txtItemManufacturer.Value)) <= 0 Then
            rptItemwiseSearch.DataSource = New DataTable
            rptItemwiseSearch.DataBind()
            objGenFun.RunScript(Me, "ShowError('Warning','Please enter atleast one search criteria');", True)
            txtItemData.Focus()
            validateData = False
            Exit Function
        End If

    End Function
End Class
