Option Explicit On

Imports System.Globalization
Imports System.Runtime.CompilerServices
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls

Namespace ASP
    <CompilerGlobalScope()>
    Public Class pharmacystore_itemsearch_aspx
        Inherits Global.PharmacyStore_ItemSearch

        Private Shared __initialized As Boolean
        Private Shared __stringResource As Object
        Private Shared __fileDependencies As Object

        <DebuggerNonUserCode()>
        Public Sub New()
            Me.AppRelativeVirtualPath = "~/PharmacyStore/ItemSearch.aspx"
            If Not __initialized Then
                __stringResource = Me.ReadStringResource()
                Dim dependencies(1) As String
                dependencies(0) = "~/PharmacyStore/ItemSearch.aspx"
                dependencies(1) = "~/PharmacyStore/ItemSearch.aspx.vb"
                __fileDependencies = Me.GetWrappedFileDependencies(dependencies)
                __initialized = True
            End If
            Me.Server.ScriptTimeout = 30000000
        End Sub

        Protected Overrides ReadOnly Property SupportAutoEvents() As Boolean
            Get
                Return False
            End Get
        End Property

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control2() As HtmlTitle
            Dim title As New HtmlTitle()
            Dim parser As IParserAccessor = title
            parser.AddParsedSubObject(New LiteralControl("Item wise Search"))
            Return title
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control3() As HtmlLink
            Dim link As New HtmlLink()
            link.Href = "../CSS/EMRStyle.css"
            CType(link, IAttributeAccessor).SetAttribute("rel", "stylesheet")
            CType(link, IAttributeAccessor).SetAttribute("type", "text/css")
            Return link
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control4() As HtmlLink
            Dim link As New HtmlLink()
            link.Href = "../CSS/EMRPatientRecord.css"
            CType(link, IAttributeAccessor).SetAttribute("rel", "stylesheet")
            CType(link, IAttributeAccessor).SetAttribute("type", "text/css")
            Return link
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control5() As HtmlLink
            Dim link As New HtmlLink()
            link.Href = "../jqueryui/css/cupertino/jquery-ui-1.10.0.custom.css"
            CType(link, IAttributeAccessor).SetAttribute("rel", "stylesheet")
            CType(link, IAttributeAccessor).SetAttribute("type", "text/css")
            Return link
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control6() As HtmlLink
            Dim link As New HtmlLink()
            link.Href = "../CSS/jquery-DT-pagination.css"
            CType(link, IAttributeAccessor).SetAttribute("rel", "stylesheet")
            CType(link, IAttributeAccessor).SetAttribute("type", "text/css")
            Return link
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlHead1() As HtmlHead
            Dim head As New HtmlHead("head")
            Me.Head1 = head
            head.ID = "Head1"
            Dim title As HtmlTitle = Me.__BuildControl__control2()
            Dim link1, link2, link3, link4 As HtmlLink
            Dim parser As IParserAccessor = head
            parser.AddParsedSubObject(title)
            link1 = Me.__BuildControl__control3()
            parser.AddParsedSubObject(link1)
            link2 = Me.__BuildControl__control4()
            parser.AddParsedSubObject(link2)
            link3 = Me.__BuildControl__control5()
            parser.AddParsedSubObject(link3)
            link4 = Me.__BuildControl__control6()
            parser.AddParsedSubObject(link4)
            head.SetRenderMethodDelegate(New RenderMethod(AddressOf Me.__RenderHead1))
            Return head
        End Function

        Private Sub __RenderHead1(ByVal __w As HtmlTextWriter, ByVal parameterContainer As Control)
            parameterContainer.Controls(0).RenderControl(__w)
            parameterContainer.Controls(1).RenderControl(__w)
            parameterContainer.Controls(2).RenderControl(__w)
            Me.WriteUTF8ResourceString(__w, 0, 349, True)
            parameterContainer.Controls(3).RenderControl(__w)
            Me.WriteUTF8ResourceString(__w, 349, 283, True)
            parameterContainer.Controls(4).RenderControl(__w)
            Me.WriteUTF8ResourceString(__w, 632, 281, True)
            __w.Write(HttpUtility.JavaScriptStringEncode(Request("ExternalCall")))
            __w.Write("'.length == 0) {" & vbCrLf & "                    if ('")
            __w.Write(HttpUtility.JavaScriptStringEncode(Request("Frm")))
            Me.WriteUTF8ResourceString(__w, 913, 8172, True)
            __w.Write(BTNfilterData.ClientID)
            __w.Write("').trigger(""click"");" & vbCrLf & "        }" & vbCrLf & "        function clearSearchingEntries() {" & vbCrLf & "            $(""#")
            __w.Write(btnclearRepter.ClientID)
            Me.WriteUTF8ResourceString(__w, 9085, 5060, True)
            __w.Write(HttpUtility.JavaScriptStringEncode(Request("ExternalCall")))
            __w.Write("'.length == 0) {" & vbCrLf & "                if ('")
            __w.Write(HttpUtility.JavaScriptStringEncode(Request("Frm")))
            Me.WriteUTF8ResourceString(__w, 14145, 6522, True)
            __w.Write(HttpUtility.JavaScriptStringEncode(Request("ExternalCall")))
            Me.WriteUTF8ResourceString(__w, 20667, 2958, True)
            __w.Write(HttpUtility.JavaScriptStringEncode(Request("ExternalCall")))
            Me.WriteUTF8ResourceString(__w, 23625, 2973, True)
        End Sub

        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control7(ByVal __ctrl As Control)
            Dim parser As IParserAccessor = __ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                     <div class=""divLoadStatus"" style=""top: 4px"">" & vbCrLf & "                Working...Please Wait...</div>" & vbCrLf & "                "))
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControldivLoadMessage() As UpdateProgress
            Dim progress As New UpdateProgress()
            Me.divLoadMessage = progress
            progress.ProgressTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControl__control7))
            progress.ID = "divLoadMessage"
            Return progress
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControltxtBarCode() As HtmlInputText
            Dim input As New HtmlInputText()
            Me.txtBarCode = input
            input.ID = "txtBarCode"
            CType(input, IAttributeAccessor).SetAttribute("style", "width: 10%; display: none;")
            CType(input, IAttributeAccessor).SetAttribute("placeholder", "BarCode")
            CType(input, IAttributeAccessor).SetAttribute("type", "text")
            Return input
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControltxtItemData() As HtmlInputText
            Dim input As New HtmlInputText()
            Me.txtItemData = input
            input.ID = "txtItemData"
            CType(input, IAttributeAccessor).SetAttribute("style", "width: 15%;")
            CType(input, IAttributeAccessor).SetAttribute("placeholder", "Item Name / Code")
            CType(input, IAttributeAccessor).SetAttribute("type", "text")
            Return input
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControltxtItemCategory() As HtmlInputText
            Dim input As New HtmlInputText()
            Me.txtItemCategory = input
            input.ID = "txtItemCategory"
            CType(input, IAttributeAccessor).SetAttribute("style", "width: 10%;")
            CType(input, IAttributeAccessor).SetAttribute("placeholder", "Category")
            CType(input, IAttributeAccessor).SetAttribute("type", "text")
            Return input
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControltxtItemGroup() As HtmlInputText
            Dim input As New HtmlInputText()
            Me.txtItemGroup = input
            input.ID = "txtItemGroup"
            CType(input, IAttributeAccessor).SetAttribute("style", "width: 20%;")
            CType(input, IAttributeAccessor).SetAttribute("placeholder", "Group")
            CType(input, IAttributeAccessor).SetAttribute("type", "text")
            Return input
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControltxtItemgeneric() As HtmlInputText
            Dim input As New HtmlInputText()
            Me.txtItemgeneric = input
            input.ID = "txtItemgeneric"
            CType(input, IAttributeAccessor).SetAttribute("style", "width: 15%;")
            CType(input, IAttributeAccessor).SetAttribute("placeholder", "Generic")
            CType(input, IAttributeAccessor).SetAttribute("type", "text")
            Return input
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControltxtItemManufacturer() As HtmlInputText
            Dim input As New HtmlInputText()
            Me.txtItemManufacturer = input
            input.ID = "txtItemManufacturer"
            CType(input, IAttributeAccessor).SetAttribute("style", "width: 31%;")
            CType(input, IAttributeAccessor).SetAttribute("placeholder", "Manufacturer")
            CType(input, IAttributeAccessor).SetAttribute("type", "text")
            Return input
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control9() As ListItem
            Dim item As New ListItem()
            item.Selected = True
            item.Value = "A"
            item.Text = "Anywhere"
            Return item
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control10() As ListItem
            Dim item As New ListItem()
            item.Value = "E"
            item.Text = "End"
            Return item
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control11() As ListItem
            Dim item As New ListItem()
            item.Value = "T"
            item.Text = "Exact"
            Return item
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control12() As ListItem
            Dim item As New ListItem()
            item.Value = "S"
            item.Text = "Start"
            Return item
        End Function

        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control8(ByVal __ctrl As ListItemCollection)
            Dim anywhereItem As ListItem = Me.__BuildControl__control9()
            __ctrl.Add(anywhereItem)
            Dim endItem As ListItem = Me.__BuildControl__control10()
            __ctrl.Add(endItem)
            Dim exactItem As ListItem = Me.__BuildControl__control11()
            __ctrl.Add(exactItem)
            Dim startItem As ListItem = Me.__BuildControl__control12()
            __ctrl.Add(startItem)
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControlDRPtextSearchWith() As DropDownList
            Dim list As New DropDownList()
            Me.DRPtextSearchWith = list
            list.ApplyStyleSheetSkin(Me)
            list.ID = "DRPtextSearchWith"
            Me.__BuildControl__control8(list.Items)
            Return list
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlbtnclearRepter() As Button
            Dim btn As New Button()
            Me.btnclearRepter = btn
            btn.ApplyStyleSheetSkin(Me)
            btn.ID = "btnclearRepter"
            CType(btn, IAttributeAccessor).SetAttribute("Style", "display: none")
            btn.Text = "Button"
            Return btn
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlScriptManager1() As ScriptManager
            Dim manager As New ScriptManager()
            Me.ScriptManager1 = manager
            manager.ID = "ScriptManager1"
            Return manager
        End Function

        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control14(ByVal __ctrl As Control)
            Dim parser As IParserAccessor = __ctrl
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(26598, 1985, True))
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control16() As DataBoundLiteralControl
            Dim literal As New DataBoundLiteralControl(40, 39)
            literal.TemplateControl = Me
            literal.SetStaticString(0, vbCrLf & "                                    <tr>" & vbCrLf & "                                        <td style=""width: 3%; text-align: center;"">" & vbCrLf & "                                            ")
            literal.SetStaticString(1, vbCrLf & "                                        </td>" & vbCrLf & "                                       " & vbCrLf & "                                        <td class=""tditc"" style=""width: 10%;"">" & vbCrLf & "                                            ")
            literal.SetStaticString(2, vbCrLf & "                                            <input type='hidden' id='txtItemCode' value='")
            literal.SetStaticString(3, "' />" & vbCrLf & "                                        </td>" & vbCrLf & "                                        <td class=""tditname"" style=""white-space: normal; word-break: break-all; width: 32%;"" title='")
            literal.SetStaticString(4, "'>" & vbCrLf & "                                            ")
            literal.SetStaticString(5, vbCrLf & "                                            <input type='hidden' id='txtItemName' value='")
            literal.SetStaticString(6, "' />" & vbCrLf & "                                             <input type='hidden' id='txtItemAlias' value='")
            literal.SetStaticString(7, "' />" & vbCrLf & "                                        </td>" & vbCrLf & "                                        <td class=""tdmcc"" style=""width: 15%; white-space: normal; word-break: break-all;"" title='")
            literal.SetStaticString(8, "'>" & vbCrLf & "                                            ")
            literal.SetStaticString(9, vbCrLf & "                                            <input type='hidden' id='hidMedCatAlias' value='")
            literal.SetStaticString(10, "' />" & vbCrLf & "                                            <input type='hidden' id='hiMedCatCode' value='")
            literal.SetStaticString(11, "' />" & vbCrLf & "                                            <input type='hidden' id='hidItnQoh' value='")
            literal.SetStaticString(12, "' />" & vbCrLf & "                                            <input type='hidden' id='hidPurType' value='")
            literal.SetStaticString(13, "' />" & vbCrLf & "                                            <input type='hidden' id='hidlowPurchRate' value='")
            literal.SetStaticString(14, "' />" & vbCrLf & "                                            <input type='hidden' id='hidOriginalMRP' value='")
            literal.SetStaticString(15, "' />" & vbCrLf & "                                            <input type='hidden' id='hidUncAlis' value='")
            literal.SetStaticString(16, "' />" & vbCrLf & "                                            <input type='hidden' id='HidUonCode' value='")
            literal.SetStaticString(17, "' />" & vbCrLf & "                                            <input type='hidden' id='hidMFCDescription' value='")
            literal.SetStaticString(18, "' />" & vbCrLf & "                                            <input type='hidden' id='hidFreeType' value='")
            literal.SetStaticString(19, "' />" & vbCrLf & "                                             <input type='hidden' id='hidItemMrp' value='")
            literal.SetStaticString(20, "' />" & vbCrLf & "                                             <input type='hidden' id='hidBatchRequired' value='")
            literal.SetStaticString(21, "' />" & vbCrLf & "                                             <input type='hidden' id='hidMarginrequired' value='")
            literal.SetStaticString(22, "' />" & vbCrLf & "                                             <input type='hidden' id='hidMargin' value='")
            literal.SetStaticString(23, "' />" & vbCrLf & "                                          <input type='hidden' id='hidRangeMargin' value='")
            literal.SetStaticString(24, "' />" & vbCrLf & "                                          " & vbCrLf & "                                             " & vbCrLf & "                                                <input type='hidden' id='hidPurRateFor' value='")
            literal.SetStaticString(25, "' />" & vbCrLf & "                                              <input type='hidden' id='hidMrpRateFor' value='")
            literal.SetStaticString(26, "' />" & vbCrLf & "                                             <input type='hidden' id='hidStrip' value='")
            literal.SetStaticString(27, "' />" & vbCrLf & "                                             <input type='hidden' id='hidPack' value='")
            literal.SetStaticString(28, "' />" & vbCrLf & "                                             <input type='hidden' id='hidTaxCode' value='")
            literal.SetStaticString(29, "' />" & vbCrLf & "                                            <input type='hidden' id='hiditcdesc' value='")
            literal.SetStaticString(30, "' />" & vbCrLf & "                                               <input type='hidden' id='hidalias' value='")
            literal.SetStaticString(31, "' />" & vbCrLf & "                                            <input type='hidden' id='hidCGST' value='")
            literal.SetStaticString(32, "' />" & vbCrLf & "                                            <input type='hidden' id='hidSGST' value='")
            literal.SetStaticString(33, "' />" & vbCrLf & "                                        </td>" & vbCrLf & "                                        <td class=""tdmgc"" style=""width: 15%; white-space: normal; word-break: break-all;"" title='")
            literal.SetStaticString(34, "'>" & vbCrLf & "                                            ")
            literal.SetStaticString(35, vbCrLf & "                                        </td>" & vbCrLf & "                                        <td style=""width: 15%; white-space: normal; word-break: break-all;"" title='")
            literal.SetStaticString(36, "'>" & vbCrLf & "                                            ")
            literal.SetStaticString(37, vbCrLf & "                                        </td>" & vbCrLf & "                                        <td style=""width: 10%;"" title='")
            literal.SetStaticString(38, "'>" & vbCrLf & "                                            ")
            literal.SetStaticString(39, vbCrLf & "                                            ")
            AddHandler literal.DataBinding, AddressOf Me.__DataBinding__control16
            Return literal
        End Function

        Public Sub __DataBinding__control16(ByVal sender As Object, ByVal e As EventArgs)
            Dim target As DataBoundLiteralControl = CType(sender, DataBoundLiteralControl)
            Dim Container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
            target.SetDataBoundString(0, Convert.ToString(Container.ItemIndex + 1, CultureInfo.CurrentCulture))
            target.SetDataBoundString(1, HttpUtility.HtmlEncode(Convert.ToString(Container.DataItem("ITC_ALIAS"), CultureInfo.CurrentCulture)))
            target.SetDataBoundString(2, HttpUtility.HtmlEncode(Convert.ToString(Container.DataItem("IT_CODE"), CultureInfo.CurrentCulture)))
            target.SetDataBoundString(3, HttpUtility.HtmlEncode(Convert.ToString(Container.DataItem("ITC_DESC"), CultureInfo.CurrentCulture)))
            target.SetDataBoundString(4, HttpUtility.HtmlEncode(Convert.ToString(Container.DataItem("ITC_DESC"), CultureInfo.CurrentCulture)))
            target.SetDataBoundString(5, HttpUtility.HtmlEncode(Convert.ToString(Container.DataItem("ITC_DESC"), CultureInfo.CurrentCulture)))
            target.SetDataBoundString(6, HttpUtility.HtmlEncode(Convert.ToString(Container.DataItem("ITC_ALIAS"), CultureInfo.CurrentCulture)))
            target.SetDataBoundString(7, HttpUtility.HtmlEncode(Convert.ToString(Container.DataItem("MCC_DESC"), CultureInfo.CurrentCulture)))
            target.SetDataBoundString(8, HttpUtility.HtmlEncode(Convert.ToString(Container.DataItem("MCC_DESC"), CultureInfo.CurrentCulture)))
            target.SetDataBoundString(9, HttpUtility.HtmlEncode(Convert.ToString(Container.DataItem("MCC_ALIAS"), CultureInfo.CurrentCulture)))
            target.SetDataBoundString(10, HttpUtility.HtmlEncode(Convert.ToString(Container.DataItem("MC_CODE"), CultureInfo.CurrentCulture)))
            target.SetDataBoundString(11, HttpUtility.HtmlEncode(Convert.ToString(Container.DataItem("ITN_QOH"), CultureInfo.CurrentCulture)))
            target.SetDataBoundString(12, HttpUtility.HtmlEncode(Convert.ToString(Container.DataItem("itc_purtype"), CultureInfo.CurrentCulture)))
            target.SetDataBoundString(13, HttpUtility.HtmlEncode(Convert.ToString(Container.DataItem("itn_lprate"), CultureInfo.CurrentCulture)))
            target.SetDataBoundString(14, HttpUtility.HtmlEncode(Convert.ToString(Container.DataItem("ITN_ORIGINALMRP"), CultureInfo.CurrentCulture)))
            target.SetDataBoundString(15, HttpUtility.HtmlEncode(Convert.ToString(Container.DataItem("UNC_ALIAS"), CultureInfo.CurrentCulture)))
            target.SetDataBoundString(16, HttpUtility.HtmlEncode(Convert.ToString(Container.DataItem("UN_CODE"), CultureInfo.CurrentCulture)))
            target.SetDataBoundString(17, HttpUtility.HtmlEncode(Convert.ToString(Container.DataItem("MFC_DESC"), CultureInfo.CurrentCulture)))
            target.SetDataBoundString(18, HttpUtility.HtmlEncode(Convert.ToString(Container.DataItem("itc_fretype"), CultureInfo.CurrentCulture)))
            target.SetDataBoundString(19, HttpUtility.HtmlEncode(Convert.ToString(Container.DataItem("ITN_MRP"), CultureInfo.CurrentCulture)))
            target.SetDataBoundString(20, HttpUtility.HtmlEncode(Convert.ToString(Container.DataItem("MCC_BATCHRQD"), CultureInfo.CurrentCulture)))
            target.SetDataBoundString(21, HttpUtility.HtmlEncode(Convert.ToString(Container.DataItem("ITC_MARGINREQUIRED"), CultureInfo.CurrentCulture)))
            target.SetDataBoundString(22, HttpUtility.HtmlEncode(Convert.ToString(Container.DataItem("itn_margin"), CultureInfo.CurrentCulture)))
            target.SetDataBoundString(23, HttpUtility.HtmlEncode(Convert.ToString(Container.DataItem("RANGEMARGIN"), CultureInfo.CurrentCulture)))
            target.SetDataBoundString(24, HttpUtility.HtmlEncode(Convert.ToString(Container.DataItem("ITC_PURTYPE"), CultureInfo.CurrentCulture)))
            target.SetDataBoundString(25, HttpUtility.HtmlEncode(Convert.ToString(Container.DataItem("ITC_MRPTYPE"), CultureInfo.CurrentCulture)))
            target.SetDataBoundString(26, HttpUtility.HtmlEncode(Convert.ToString(Container.DataItem("ITN_STRIP"), CultureInfo.CurrentCulture)))
            target.SetDataBoundString(27, HttpUtility.HtmlEncode(Convert.ToString(Container.DataItem("ITN_PACK"), CultureInfo.CurrentCulture)))
            target.SetDataBoundString(28, HttpUtility.HtmlEncode(Convert.ToString(Container.DataItem("TX_CODE"), CultureInfo.CurrentCulture)))
            target.SetDataBoundString(29, HttpUtility.HtmlEncode(Convert.ToString(Container.DataItem("ITC_DESC"), CultureInfo.CurrentCulture)))
            target.SetDataBoundString(30, HttpUtility.HtmlEncode(Convert.ToString(Container.DataItem("ITC_ALIAS"), CultureInfo.CurrentCulture)))
            target.SetDataBoundString(31, HttpUtility.HtmlEncode(Convert.ToString(Container.DataItem("ITN_CGSTPER"), CultureInfo.CurrentCulture)))
            target.SetDataBoundString(32, HttpUtility.HtmlEncode(Convert.ToString(Container.DataItem("ITN_SGSTPER"), CultureInfo.CurrentCulture)))
            target.SetDataBoundString(33, HttpUtility.HtmlEncode(Convert.ToString(Container.DataItem("MGC_DESC"), CultureInfo.CurrentCulture)))
            target.SetDataBoundString(34, HttpUtility.HtmlEncode(Convert.ToString(Container.DataItem("MGC_DESC"), CultureInfo.CurrentCulture)))
            target.SetDataBoundString(35, HttpUtility.HtmlEncode(Convert.ToString(Container.DataItem("CMC_DESC"), CultureInfo.CurrentCulture)))
            target.SetDataBoundString(36, HttpUtility.HtmlEncode(Convert.ToString(Container.DataItem("CMC_DESC"), CultureInfo.CurrentCulture)))
            target.SetDataBoundString(37, HttpUtility.HtmlEncode(Convert.ToString(Container.DataItem("MFC_DESC").ToString().Trim(), CultureInfo.CurrentCulture)))
            target.SetDataBoundString(38, HttpUtility.HtmlEncode(Convert.ToString(Container.DataItem("MFC_DESC").ToString().Trim(), CultureInfo.CurrentCulture)))
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control17() As HtmlInputHidden
            Dim hidden As New HtmlInputHidden()
            hidden.TemplateControl = Me
            CType(hidden, IAttributeAccessor).SetAttribute("type", "hidden")
            hidden.ID = "hdnUNCalias"
            AddHandler hidden.DataBinding, AddressOf Me.__DataBinding__control17
            Return hidden
        End Function

        Public Sub __DataBinding__control17(ByVal sender As Object, ByVal e As EventArgs)
            Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
            Dim Container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
            target.Value = Convert.ToString(Container.DataItem("UNC_DESC"), CultureInfo.CurrentCulture)
        End Sub

        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control15(ByVal __ctrl As Control)
            Dim literal As DataBoundLiteralControl = Me.__BuildControl__control16()
            Dim hidden As HtmlInputHidden
            Dim parser As IParserAccessor = __ctrl
            parser.AddParsedSubObject(literal)
            hidden = Me.__BuildControl__control17()
            parser.AddParsedSubObject(hidden)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                        </td>" & vbCrLf & "                                        " & vbCrLf & "                                    </tr>" & vbCrLf & "                                "))
        End Sub

        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control18(ByVal __ctrl As Control)
            Dim parser As IParserAccessor = __ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    </body> </table>" & vbCrLf & "                                "))
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControlrptItemwiseSearch() As Repeater
            Dim repeater As New Repeater()
            Me.rptItemwiseSearch = repeater
            repeater.TemplateControl = Me
            repeater.HeaderTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControl__control14))
            repeater.ItemTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControl__control15))
            repeater.FooterTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControl__control18))
            repeater.ID = "rptItemwiseSearch"
            Return repeater
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlBTNfilterData() As HtmlInputButton
            Dim btn As New HtmlInputButton()
            Me.BTNfilterData = btn
            btn.TemplateControl = Me
            btn.ID = "BTNfilterData"
            CType(btn, IAttributeAccessor).SetAttribute("style", "display: none;")
            CType(btn, IAttributeAccessor).SetAttribute("type", "button")
            btn.Value = "button"
            Return btn
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlhdnDetailsRequired() As HtmlInputHidden
            Dim hidden As New HtmlInputHidden()
            Me.hdnDetailsRequired = hidden
            hidden.TemplateControl = Me
            hidden.Name = "hdnDetailsRequired"
            CType(hidden, IAttributeAccessor).SetAttribute("type", "hidden")
            hidden.ID = "hdnDetailsRequired"
            Return hidden
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlhdnItemRequested() As HtmlInputHidden
            Dim hidden As New HtmlInputHidden()
            Me.hdnItemRequested = hidden
            hidden.TemplateControl = Me
            hidden.Name = "hdnItemRequested"
            CType(hidden, IAttributeAccessor).SetAttribute("type", "hidden")
            hidden.ID = "hdnItemRequested"
            Return hidden
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlhdnHideRate() As HtmlInputHidden
            Dim hidden As New HtmlInputHidden()
            Me.hdnHideRate = hidden
            hidden.TemplateControl = Me
            hidden.Name = "hdnHideRate"
            CType(hidden, IAttributeAccessor).SetAttribute("type", "hidden")
            hidden.ID = "hdnHideRate"
            Return hidden
        End Function

        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control13(ByVal __ctrl As Control)
            Dim repeater As Repeater
            Dim filterButton As HtmlInputButton
            Dim detailsHidden, itemHidden, hideRateHidden As HtmlInputHidden
            Dim parser As IParserAccessor = __ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        <div id=""divItemwisesearch"" style=""height: 100%;width:100%;box-sizing:border-box;"">" & vbCrLf & "                            "))
            repeater = Me.__BuildControlrptItemwiseSearch()
            parser.AddParsedSubObject(repeater)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        </div>" & vbCrLf & "                        "))
            filterButton = Me.__BuildControlBTNfilterData()
            parser.AddParsedSubObject(filterButton)
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(28583, 315, True))
            detailsHidden = Me.__BuildControlhdnDetailsRequired()
            parser.AddParsedSubObject(detailsHidden)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        "))
            itemHidden = Me.__BuildControlhdnItemRequested()
            parser.AddParsedSubObject(itemHidden)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        "))
            hideRateHidden = Me.__BuildControlhdnHideRate()
            parser.AddParsedSubObject(hideRateHidden)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    "))
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control20() As AsyncPostBackTrigger
            Dim trigger As New AsyncPostBackTrigger()
            trigger.ControlID = "btnclearRepter"
            Return trigger
        End Function

        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control19(ByVal __ctrl As UpdatePanelTriggerCollection)
            Dim trigger As AsyncPostBackTrigger = Me.__BuildControl__control20()
            __ctrl.Add(trigger)
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControlUpdatePanel1() As UpdatePanel
            Dim panel As New UpdatePanel()
            Me.UpdatePanel1 = panel
            panel.ContentTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControl__control13))
            panel.ID = "UpdatePanel1"
            Me.__BuildControl__control19(panel.Triggers)
            Return panel
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlform1() As HtmlForm
            Dim form As New HtmlForm()
            Me.form1 = form
            form.ID = "form1"
            Dim progress As UpdateProgress
            Dim manager As ScriptManager
            Dim panel As UpdatePanel
            Dim barCode, itemData, itemCategory, itemGroup, itemGeneric, itemManufacturer As HtmlInputText
            Dim searchWith As DropDownList
            Dim clearButton As Button
            Dim parser As IParserAccessor = form
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        " & vbCrLf & "         " & vbCrLf & "    " & vbCrLf & "     "))
            progress = Me.__BuildControldivLoadMessage()
            parser.AddParsedSubObject(progress)
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(28898, 803, True))
            barCode = Me.__BuildControltxtBarCode()
            parser.AddParsedSubObject(barCode)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                "))
            itemData = Me.__BuildControltxtItemData()
            parser.AddParsedSubObject(itemData)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                "))
            itemCategory = Me.__BuildControltxtItemCategory()
            parser.AddParsedSubObject(itemCategory)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                "))
            itemGroup = Me.__BuildControltxtItemGroup()
            parser.AddParsedSubObject(itemGroup)
            parser.AddParsedSubObject(New LiteralControl("<br />" & vbCrLf & "                "))
            itemGeneric = Me.__BuildControltxtItemgeneric()
            parser.AddParsedSubObject(itemGeneric)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                "))
            itemManufacturer = Me.__BuildControltxtItemManufacturer()
            parser.AddParsedSubObject(itemManufacturer)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                "))
            searchWith = Me.__BuildControlDRPtextSearchWith()
            parser.AddParsedSubObject(searchWith)
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(29701, 393, True))
            clearButton = Me.__BuildControlbtnclearRepter()
            parser.AddParsedSubObject(clearButton)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            </div>" & vbCrLf & "            <div id=""divcontent"" class=""LGBorder"" style=""color: Black; width: 100%;box-sizing:border-box; margin-top: 3px;" & vbCrLf & "                height: 225px;"">" & vbCrLf & "                "))
            manager = Me.__BuildControlScriptManager1()
            parser.AddParsedSubObject(manager)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                "))
            panel = Me.__BuildControlUpdatePanel1()
            parser.AddParsedSubObject(panel)
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(30094, 3837, True))
            Return form
        End Function

        <DebuggerNonUserCode()>
        Private Sub __BuildControlTree(ByVal __ctrl As pharmacystore_itemsearch_aspx)
            Me.InitializeCulture()
            Dim head As HtmlHead
            Dim form As HtmlForm
            Dim parser As IParserAccessor = __ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf & "<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">" & vbCrLf & "<html xmlns=""http://www.w3.org/1999/xhtml"">" & vbCrLf))
            head = Me.__BuildControlHead1()
            parser.AddParsedSubObject(head)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "<body>" & vbCrLf & "    "))
            form = Me.__BuildControlform1()
            parser.AddParsedSubObject(form)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "</body>" & vbCrLf & "</html>" & vbCrLf))
        End Sub

        <DebuggerNonUserCode()>
        Protected Overrides Sub FrameworkInitialize()
            MyBase.FrameworkInitialize()
            Me.SetStringResourcePointer(__stringResource, 0)
            Me.__BuildControlTree(Me)
            Me.AddWrappedFileDependencies(__fileDependencies)
            Me.Request.ValidateInput()
        End Sub

        <DebuggerNonUserCode()>
        Public Overrides Function GetTypeHashCode() As Integer
            Return 1866522351
        End Function

        <DebuggerNonUserCode()>
        Public Overrides Sub ProcessRequest(ByVal context As HttpContext)
            MyBase.ProcessRequest(context)
        End Sub
    End Class
End Namespace
