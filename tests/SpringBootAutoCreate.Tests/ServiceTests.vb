''' <summary>
''' Checks the Java service, repository and upload sources the example run writes, reading each
''' through Out under the package prefix J. Most tests read the single ExampleRun that xUnit injects
''' for the collection "example". The key-order test builds its own Example with two key-order cells
''' changed, so it runs the generator again on a separate temp copy. Assertions match exact
''' generated text, including tab and CRLF layout, so any change in template whitespace or wording
''' breaks them.
''' </summary>
<Collection("example")>
Public Class ServiceTests
    ''' <summary>
    ''' Java source root under demo-spring-mireno; every Out path in this class is built as J plus
    ''' the package subfolder.
    ''' </summary>
    Private Const J = "src/main/java/com/mireno/demo/"
    Private ReadOnly ex As Example

    ''' <summary>
    ''' xUnit passes the one ExampleRun of the collection, so every test here reads output from the
    ''' same run and must not change its folder.
    ''' </summary>
    Public Sub New(example As ExampleRun)
        ex = example
    End Sub

    <Fact>
    Public Sub Service_and_impl_are_written_for_every_table_with_the_join_parent_carrying_the_child()
        ' Each of these seven programs must get an interface and an impl, and no ■ character may
        ' survive in the impl.
        For Each prg In {"MItem", "Orders", "OrderDetail", "MArea", "MPref", "MCity", "MShop"}
            Assert.Contains("public interface " & prg & "Service {", ex.Out(J & "service/" & prg & "Service.java"))
            Dim impl = ex.Out(J & "service/impl/" & prg & "ServiceImpl.java")
            Assert.Contains("class " & prg & "ServiceImpl implements " & prg & "Service {", impl)
            Assert.DoesNotContain("■", impl)
        Next
        Dim item = ex.Out(J & "service/impl/MItemServiceImpl.java")
        ' MItem's register signature ends with the list inslist, which the same impl then hands to
        ' moveFile with the spec file and item id.
        Assert.Contains("String boxHeight, String itemImage, String specFile, String password, List<String> inslist) {", item)
        Assert.Contains("moveFile(inslist, mItem1.getSpecFile(), mItem1.getItemId());", item)
        Assert.Contains("return mItemRepository.findAllByOrderByItemIdAsc();", item)
        Assert.Contains("String MAIL_TEMPLATE = ""mail/members/admin/ordersORDInsMail"";", ex.Out(J & "service/OrdersService.java"))
        Dim orders = ex.Out(J & "service/impl/OrdersServiceImpl.java")
        ' Orders is the join parent, so its register also takes the child rows as a
        ' List<OrderDetailUpload>.
        Assert.Contains("public Orders register(String orderId, Date orderDate, String customerName, String payKbn, List<OrderDetailUpload> orderDetailUploadList) {", orders)
        ' Matches the generated layout exactly: the last two child arguments are split by a CRLF
        ' and four tabs.
        Assert.Contains(vbTab & "orderDetailUpload.getDeliveryDate()," & vbCrLf & vbTab & vbTab & vbTab & vbTab & "orderDetailUpload.getNote());", orders)
        ' The parent impl copies child fields into childData, shown here by colorName.
        Assert.Contains("childData.setColorName(orderDetail.getColorName());", orders)
    End Sub

    ''' <summary>
    ''' order_detail has two keys, so its repository is typed by the key class OrderDetailPK, while
    ''' MItem's single key gives Long.
    ''' </summary>
    <Fact>
    Public Sub Repository_has_the_entity_id_type_and_the_key_methods()
        Dim detail = ex.Out(J & "repository/OrderDetailRepository.java")
        Assert.Contains("extends JpaRepository<OrderDetail, OrderDetailPK> {", detail)
        Assert.Contains("import com.mireno.demo.entity.key.OrderDetailPK;", detail)
        Assert.Contains("WHERE e.orderId = :orderId AND e.lineNo = :lineNo"")", detail)
        Assert.Contains("OrderDetail findByPrimaryKey(@Param(""orderId"") String orderId, @Param(""lineNo"") Long lineNo);", detail)
        ' The sort method name lists every key ascending in key order: orderId, then lineNo.
        Assert.Contains("List<OrderDetail> findAllByOrderByOrderIdAscLineNoAsc();", detail)
        Assert.Contains("extends JpaRepository<MItem, Long> {", ex.Out(J & "repository/MItemRepository.java"))
        Assert.DoesNotContain("■", ex.Out(J & "repository/MShopRepository.java"))
    End Sub

    <Fact>
    Public Sub Upload_bean_has_every_item_typed_as_the_entity_and_a_join_child_gets_a_join_bean()
        Dim item = ex.Out(J & "upload/MItemUpload.java")
        Assert.Contains("public class MItemUpload implements Serializable {", item)
        Assert.Contains("private Date releaseDate;", item)
        Assert.Contains("public void setPrice(Long price) {", item)
        Assert.Contains("private Date updDt;", item)
        Assert.Contains("return Elements.getName(""ITEM_STATUS"", itemStatus);", item)
        Assert.Contains("public class OrderDetailJoinUpload implements Serializable {", ex.Out(J & "upload/OrderDetailJoinUpload.java"))
        ' Only the join child gets a Join upload bean; the parent Orders must not get
        ' OrdersJoinUpload.java.
        Assert.False(File.Exists(Path.Combine(ex.Folder, "作成先フォルダ", "demo-spring-mireno", J, "upload", "OrdersJoinUpload.java")))
    End Sub

    <Fact>
    Public Sub Sequence_kind_sets_the_generated_key_code_and_drops_the_duplicate_check()
        Dim orders = ex.Out(J & "service/impl/OrdersServiceImpl.java")
        ' "yyyyMMdd".substring(8 - 6) is "yyyyMMdd".substring(2), that is "yyMMdd", so the
        ' generated id starts with a six-digit date.
        Assert.Contains("new SimpleDateFormat(""yyyyMMdd"".substring(8 - 6))", orders)
        ' The generated code parses the part of the current maximum from index 7 on, adds 1, and
        ' pads it to five digits; MShop pads its number to nine.
        Assert.Contains("Long.parseLong(max.substring(7)) + 1;", orders)
        Assert.Contains("String.format(""%05d"", next)", orders)
        Assert.Contains("var orderId = getDbSeqOrderId();", orders)
        ' A sequence key is made by the code, so Orders has no "already registered" check, while
        ' OrderDetail keeps one over both keys.
        Assert.DoesNotContain("は既に登録されています", orders)
        Assert.Contains("String.format(""%09d"", next)", ex.Out(J & "service/impl/MShopServiceImpl.java"))
        Assert.Contains("if (ObjectUtils.isEmpty(orderId)) {", orders)
        Assert.Contains("private Long getDbSeqItemId() {", ex.Out(J & "service/impl/MItemServiceImpl.java"))
        Dim detail = ex.Out(J & "service/impl/OrderDetailServiceImpl.java")
        Assert.Contains("if (findByPk(orderDetailUpload.getOrderId(), orderDetailUpload.getLineNo()) != null) {", detail)
        Assert.Contains("errors.add(""『注文ID』="" + orderDetailUpload.getOrderId() + "","" + ""『明細番号』="" + orderDetailUpload.getLineNo() + "" は既に登録されています。"");", detail)
    End Sub

    <Fact>
    Public Sub Small_category_check_uses_the_small_key_item()
        Dim shop = ex.Out(J & "service/impl/MShopServiceImpl.java")
        Assert.Contains("var cityCd = mShopUpload.getCityCd();", shop)
        ' The city lookup passes all three keys (area, pref, city), with cityCd taken into a local
        ' first.
        Assert.Contains("mCityRepository.findByPrimaryKey(mShopUpload.getAreaCd(), mShopUpload.getPrefCd(), cityCd) == null) {", shop)
    End Sub

    <Fact>
    Public Sub Key_order_follows_column_5_not_the_row_order()
        ' Cells E10 and E11 of order_detail are set to 2 and 1; the output then lists lineNo
        ' before orderId in the query parameters, the sort name and findByPk.
        Dim swapped As New Example(Sub(f)
                                       Example.SetCell(Path.Combine(f, "設計書.xlsx"), "order_detail", 10, 5, "2")
                                       Example.SetCell(Path.Combine(f, "設計書.xlsx"), "order_detail", 11, 5, "1")
                                   End Sub)
        Dim repo = swapped.Out(J & "repository/OrderDetailRepository.java")
        Assert.Contains("findByPrimaryKey(@Param(""lineNo"") Long lineNo, @Param(""orderId"") String orderId);", repo)
        Assert.Contains("findAllByOrderByLineNoAscOrderIdAsc();", repo)
        Assert.Contains("OrderDetail findByPk(Long lineNo, String orderId);", swapped.Out(J & "service/OrderDetailService.java"))
    End Sub
End Class
