''' <summary>
''' Checks the generated admin controllers with exact substring matches, so any change in a
''' template's spacing or quoting breaks them. One test reads the shared example run. The others
''' each run the generator on a fresh workbook copy with one cell changed. The shared run's
''' controller files are also scanned for unreplaced ■{ placeholders.
''' </summary>
<Collection("example")>
Public Class ControllerTests
    ''' <summary>
    ''' This is a folder relative to the generated project; Out reads files beneath it.
    ''' </summary>
    Private Const Dir As String = "src/main/java/com/mireno/demo/controller/admin/"
    Private ReadOnly ex As Example

    ''' <summary>
    ''' xUnit passes in the collection's shared ExampleRun, which is kept here as an Example.
    ''' </summary>
    Public Sub New(example As ExampleRun)
        ex = example
    End Sub

    <Fact>
    Public Sub Controller_job_writes_every_table_from_its_sheet()
        Dim item = ex.Out(Dir & "MItemController.java")
        Assert.Contains("@RequestMapping(""/members/admin/mItem"")", item)
        Assert.Contains("Arrays.asList(""itemId"", ""itemName"", ""itemCd"", ""releaseDate""", item)
        Assert.Contains("where.append("" AND itm.itemName like :itemName"");", item)
        Assert.Contains("params.put(""itemName"", mItemSrchForm.getItemName() + ""%"");", item)
        Assert.Contains("where.append("" AND itm.itemStatus IN :itemStatus"");", item)
        Assert.Contains("where.append("" AND itm.insDt < :insDtTo"");", item)
        Assert.Contains("Long itemId = mItemForm.getItemId();", item)
        Assert.Contains("itemId = mItem.getItemId();", item)
        Assert.Contains("mItemService.register( itemId, mItemForm.getItemName(),", item)
        Assert.Contains("mItemForm.getPassword(), inslist);", item)
        Assert.Contains("new File(uploadDir + ""/mItem/"" + mItem.getItemId() + ""/"" + mItem.getSpecFile()).delete();", item)
        Assert.Contains("return VIEW + ""RegisterList"";", item)
        ' m_item gets no checkPk, while m_area does. Key_without_sequence_is_checked_on_insert
        ' shows that orders gets one once its row 10, column 10 cell reads 半角英数字.
        Assert.DoesNotContain("checkPk(mItemForm, result, """");", item)

        Dim area = ex.Out(Dir & "MAreaController.java")
        Assert.Contains("checkPk(mAreaForm, result, """");", area)
        Assert.Contains("if (!keys.add(mAreaForm.getAreaCd() + "":"")) {", area)

        Dim shop = ex.Out(Dir & "MShopController.java")
        Assert.Contains("form.setPrefName(dbElements.getPrefName(form.getAreaCd(), form.getPrefCd()));", shop)
        Assert.Contains("csvBw.setPropertyValue(""CityCdName"", mShop.getCityCdObj() == null ? null : mShop.getCityCdObj().getCityName());", shop)

        Dim orders = ex.Out(Dir & "OrdersController.java")
        Assert.Contains("private void addChildRows(OrdersJoinPForm ordersJoinPForm) {", orders)
        Assert.Contains("orderDetailUpload.setOrderId(ordersJoinPForm.getOrderId());", orders)
        Assert.Contains("ordersJoinPForm.getPayKbn(), orderDetailUploadList);", orders)
        Assert.Contains("if (!keys.add(orderDetailJoinUpload.getOrderId() + "":"" + orderDetailJoinUpload.getLineNo() + "":"")) {", orders)
        Assert.Contains("< 5) {", orders)
        Assert.DoesNotContain("setOrderDetailJoinCFormList", orders)
        ' Any ■{ left in a controller means a placeholder had no replacement value.
        For Each f In Directory.GetFiles(Path.Combine(ex.Folder, "作成先フォルダ", "demo-spring-mireno", Dir))
            Assert.DoesNotContain("■{", File.ReadAllText(f))
        Next
    End Sub

    <Fact>
    Public Sub Key_without_sequence_is_checked_on_insert()
        ' Each RunWith call runs the whole generator on its own copy, independently of the shared
        ' run.
        Dim orders = RunWith("orders", 10, 10, "半角英数字", "OrdersController.java")
        Assert.Contains("checkPk(ordersForm, result, """");", orders)
        Assert.DoesNotContain("SEQ_KEY", orders)
    End Sub

    <Fact>
    Public Sub FromTo_search_gives_a_range()
        Dim area = RunWith("m_area", 11, 15, "FromTo", "MAreaController.java")
        Assert.Contains("where.append("" AND are.areaName >= :areaNameFrom"");", area)
        Assert.Contains("params.put(""areaNameTo"", mAreaSrchForm.getAreaNameTo());", area)
        Assert.DoesNotContain("like :areaName", area)
    End Sub

    <Fact>
    Public Sub Join_parent_register_puts_the_child_code_lists()
        Dim orders = RunWith("order_detail", 15, 9, "db.area.大分類.area", "OrdersController.java")
        ' The text is cut to the ins method, from its signature to the first return VIEW, so the
        ' first check cannot match another method.
        Dim ins = orders.Substring(orders.IndexOf("public String ins(Model model)"))
        ins = ins.Substring(0, ins.IndexOf("return VIEW"))
        Assert.Contains("checkAndEditLrgmidsmlJoinCFor(ordersJoinPForm.getOrderDetailJoinCFormList(), result, model);", ins)
        Assert.Contains("model.addAttribute(""colorEleList"", dbElements.getAreaNameList());", orders)
    End Sub

    ''' <summary>The controller file a run writes after one cell of the workbook copy is changed.</summary>
    Private Shared Function RunWith(sheet As String, row As Integer, col As Integer, value As String, file As String) As String
        ' The lambda edits 設計書.xlsx in the fresh example folder before the run reads it.
        Return New Example(Sub(f) Example.SetCell(Path.Combine(f, "設計書.xlsx"), sheet, row, col, value)).Out(Dir & file)
    End Function
End Class
