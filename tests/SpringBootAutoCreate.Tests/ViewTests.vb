Imports System.Text.RegularExpressions

<Collection("example")>
Public Class ViewTests
    Private ReadOnly ex As Example

    Public Sub New(example As ExampleRun)
        ex = example
    End Sub

    ''' <summary>A view of templates/members/admin/&lt;prg&gt;/, white space between tags removed.</summary>
    Private Function View(prg As String, name As String) As String
        ' prg plus name gives the file, e.g. "mItem" and "List" give mItem/mItemList.html.
        ' Removing white space between tags lets assertions match adjacent tags regardless of
        ' indentation; text inside tags is left as written.
        Return Regex.Replace(ex.Out("src/main/resources/templates/members/admin/" & prg & "/" & prg & name & ".html"), ">\s+<", "><")
    End Function

    <Fact>
    Public Sub AmendRegister_Amend_Register_and_UpCsv_hold_the_sheet_items()
        Dim ar = View("mItem", "AmendRegister")
        Assert.Contains("th:fragment=""fields(mode)""", ar)
        ' The shared fragment takes mode: with 'ins' the key shows fixed text instead of an input.
        Assert.Contains("<th:block th:if=""${mode == 'ins'}"">後で取得</th:block>", ar)
        Assert.Contains("<select th:field=""*{itemStatus}"">", ar)
        Assert.Contains("<input type=""file"" th:field=""*{itemImageImageFile}"" accept=""image/*"">", ar)
        Assert.Contains("<input type=""text"" th:field=""*{releaseDate}"" placeholder=""yyyy/MM/dd""", ar)
        ' itemName must come before itemCd in the form.
        Assert.True(ar.IndexOf("*{itemName}") < ar.IndexOf("*{itemCd}"))
        ' insDt shows as fixed text with no field at all.
        Assert.Contains("<th colspan=""3"">登録日時</th><td>自動設定</td>", ar)
        Assert.DoesNotContain("insDt", ar)
        Assert.Contains("th:action=""@{/members/admin/mItem/ins_do}"" th:object=""${mItemForm}"" method=""post"" enctype=""multipart/form-data""", View("mItem", "Register"))
        Assert.Contains("mItemAmendRegister :: fields(mode='upd')", View("mItem", "Amend"))
        ' The join parent's Amend binds ordersJoinPForm, and its AmendRegister iterates the child
        ' form list; a non-join table like mArea has none.
        Assert.Contains("th:object=""${ordersJoinPForm}""", View("orders", "Amend"))
        Assert.Contains("itemName,itemCd,releaseDate", View("mItem", "UpCsv"))
        Assert.Contains("th:each=""row, status : *{orderDetailJoinCFormList}""", View("orders", "AmendRegister"))
        Assert.DoesNotContain("JoinCFormList", View("mArea", "AmendRegister"))
        ' Five programs times eight views gives 40 files, none of which may keep "■{".
        For Each prg In {"mItem", "orders", "orderDetail", "mArea", "mShop"}
            For Each name In {"AmendRegister", "Amend", "Register", "UpCsv", "Detail", "List", "ActionStr", "RegisterList"}
                Assert.DoesNotContain("■{", View(prg, name))
            Next
        Next
    End Sub

    <Fact>
    Public Sub Ajax_item_name_is_fetched_from_dbEle_and_login_page_is_served_by_the_sign_in()
        Assert.Contains("<span th:text=""*{prefName}"" data-name=""prefName""></span>", View("mShop", "AmendRegister"))
        Dim layout = ex.Out("src/main/resources/templates/template.html")
        ' The layout script posts the form to its action with the last path segment replaced:
        ' "/members/admin/mShop/ins_do" becomes "/members/admin/mShop/dbEle".
        Assert.Contains("action.replace(/[^\/]*$/, 'dbEle'), { method: 'POST', body: new FormData(e.target.form) })", layout)
        Assert.Contains("m.form[name.dataset.name]", layout)
        Assert.Contains("<form th:action=""@{/login}"" method=""post"">", ex.Out("src/main/resources/templates/login.html"))
        Assert.Contains(".formLogin(login -> login.loginPage(""/login""));", ex.Out("src/main/java/com/mireno/demo/config/SecurityConfig.java"))
        Assert.Contains("return ""login"";", ex.Out("src/main/java/com/mireno/demo/controller/LoginController.java"))
    End Sub

    <Fact>
    Public Sub Detail_shows_values_by_kind_and_the_join_child_list()
        Dim d = View("orders", "Detail")
        Assert.Contains("<td><span th:text=""${#dates.format(orders.orderDate, 'yyyy/MM/dd')}""></span></td>", d)
        Assert.Contains("${T(com.mireno.demo.Elements).getName('PAY_KBN', orders.payKbn)}", d)
        Assert.Contains("th:each=""orderDetail, status : ${orders.orderDetailList}""", d)
        ' The detail's action links get the key quoted inside keyArgs.
        Assert.Contains("keyArgs='' + '\'' + ${orders.orderId} + '\','", d)
        Assert.Contains("${mShop.prefCdObj?.prefName}", View("mShop", "Detail"))
        Assert.DoesNotContain("<h3>", View("mArea", "Detail"))
    End Sub

    <Fact>
    Public Sub List_has_the_search_form_in_column_14_order_and_ActionStr_the_key_links()
        Dim l = View("mItem", "List")
        ' s keeps only the text before the first </form>, so the order checks see only the search
        ' form, not the result table.
        Dim s = l.Substring(0, l.IndexOf("</form>"))
        Assert.Contains("th:field=""*{releaseDateFrom}""> ～ <input type=""text"" placeholder=""yyyy/MM/dd"" th:field=""*{releaseDateTo}""", s)
        Assert.Contains("<input type=""checkbox"" th:field=""*{itemStatus}""", s)
        ' Search fields follow the order this test's name gives (column 14): itemName before
        ' itemCd, priceFrom before insDtFrom; color is left out.
        Assert.True(s.IndexOf("*{itemName}") < s.IndexOf("*{itemCd}") AndAlso s.IndexOf("*{priceFrom}") < s.IndexOf("*{insDtFrom}"))
        Assert.DoesNotContain("*{color}", s)
        Assert.Contains("th:each=""mItem, status : ${mItemPage.content}""", l)
        ' Row number is page number times 10 plus status.count: 0-based page 2, third row gives
        ' 23.
        Assert.Contains("${mItemPage.number * 10 + status.count}", l)
        Dim a = View("mItem", "ActionStr")
        Assert.Contains("@{/members/admin/mItem/upd(itemId=${mItem.itemId})}", a)
        Assert.Contains("<input type=""hidden"" name=""itemId"" th:value=""${mItem.itemId}"">", a)
    End Sub

    <Fact>
    Public Sub RegisterList_has_ten_input_rows_without_sequences_and_timestamps()
        Dim r = View("mItem", "RegisterList")
        ' Ten blank input rows come from numbers.sequence(1, 10); the sequence key itemId and the
        ' timestamp insDt get no field.
        Assert.Contains("th:each=""n, status : ${#numbers.sequence(1, 10)}""", r)
        Assert.Contains("<input type=""text"" th:field=""*{mItemFormList[__${status.index}__].itemName}"" maxlength=""50"">", r)
        Assert.DoesNotContain(".itemId}""", r)
        Assert.DoesNotContain(".insDt}""", r)
    End Sub

    <Fact>
    Public Sub Child_lists_past_M7_items_split_in_two_rows_and_rowspan_stays_in_list_cells()
        ' order_detail: 7 input items (4 + 3, the 4th spans) and 9 detail items (5 + 4, the 5th spans).
        Dim ar = View("orders", "AmendRegister")
        ' The 4th header, 単価, and the action column span both rows; the second row holds the last
        ' three input headers.
        Assert.Contains("<th>数量<span class=""error"">※</span></th><th rowspan=""2"">単価</th><th rowspan=""2"">操作<br/>", ar)
        Assert.Contains("</tr><tr><th>色</th><th>納品日</th><th>備考</th></tr>", ar)
        Assert.Contains("<td rowspan=""2""><input type=""text"" th:field=""*{orderDetailJoinCFormList[__${status.index}__].unitPrice}""", ar)
        Dim d = View("orders", "Detail")
        ' In the detail the 5th header, 色, spans both rows; 納品日 starts the second row.
        Assert.Contains("<th>単価</th><th rowspan=""2"">色</th></tr><tr><th>納品日</th>", d)
        Assert.Contains("<tr><th>顧客名</th><td><span", d)
        ' mArea's list must carry no rowspan at all.
        Assert.DoesNotContain("rowspan", View("mArea", "List"))
    End Sub

    <Fact>
    Public Sub Indent_2_and_3_rows_get_group_heading_cells()
        Dim ar = View("mItem", "AmendRegister")
        ' Headings use three columns in all: a top-level item takes colspan 3.
        Assert.Contains("<tr><th colspan=""3"">商品名<span class=""error"">※</span></th>", ar)
        ' An indent 2 group heading spans its two rows and each child takes colspan 2.
        Assert.Contains("<tr><th rowspan=""2"">寸法</th><th colspan=""2"">幅</th><td>", ar)
        Assert.Contains("<tr><th colspan=""2"">高さ</th><td><input type=""text"" th:field=""*{height}""", ar)
        ' An indent 3 item nests two group headings, each rowspan 2, and the leaf heading takes
        ' one column.
        Assert.Contains("<tr><th rowspan=""2"">梱包</th><th rowspan=""2"">外箱</th><th>幅</th><td>", ar)
        Assert.Contains("<tr><th>高さ</th><td><span th:text=""${mItem.boxHeight}""", View("mItem", "Detail"))
    End Sub
End Class
