''' <summary>
''' Checks the entity, key, CSV, form, message and mail outputs with exact substring matches. Most
''' assertions read the shared example run. The last three tests each run the generator on a copy
''' with a few cells changed, to reach a second key column, a required image on the join child, and
''' a join through a 小分類 level. Done rejects any unreplaced ■{ before a text is searched.
''' </summary>
<Collection("example")>
Public Class EntityFormTests
    Private ReadOnly ex As Example
    Private Const J As String = "src/main/java/com/mireno/demo/"

    Public Sub New(example As ExampleRun)
        ex = example
    End Sub

    ''' <summary>
    ''' Returns its input, so a file can be checked for leftover placeholders and searched in one
    ''' expression.
    ''' </summary>
    Private Shared Function Done(text As String) As String
        Assert.DoesNotContain("■{", text)
        Return text
    End Function

    <Fact>
    Public Sub Entity_and_key_class_come_from_the_sheet()
        Dim item = Done(ex.Out(J & "entity/MItem.java"))
        ' This is matched exactly, including the vbLf and the tab between the annotation and the
        ' field.
        Assert.Contains("@Column(name = ""item_id"", length = 20, nullable = false) @Id" & vbLf & vbTab & "private Long itemId;", item)
        Assert.Contains("@Column(name = ""item_name"", length = 50, nullable = false)", item)
        Assert.Contains("private Date releaseDate;", item)
        Assert.Contains("return Elements.getName(""ITEM_STATUS"", itemStatus);", item)
        Dim detail = Done(ex.Out(J & "entity/OrderDetail.java"))
        Assert.Contains("@IdClass(OrderDetailPK.class)", detail)
        Assert.Contains("return new OrderDetailPK(orderId, lineNo);", detail)
        Assert.Contains("private Orders $orders;", detail)
        ' The key class must list orderId before lineNo, with a blank line between the two fields.
        Assert.Contains("private String orderId;" & vbCrLf & vbCrLf & vbTab & "private Long lineNo;", Done(ex.Out(J & "entity/key/OrderDetailPK.java")))
        Assert.Contains("private List<OrderDetail> orderDetailList;", Done(ex.Out(J & "entity/Orders.java")))
        Dim city = Done(ex.Out(J & "entity/MCity.java"))
        Assert.Contains("private MArea areaCdObj;", city)
        Assert.Contains("@JoinColumn(name = ""pref_cd"", referencedColumnName = ""pref_cd"", insertable = false, updatable = false)" & vbLf & vbTab & "})" & vbLf & vbTab & "private MPref prefCdObj;", city)
        ' m_item has one key in the shared run, so no key class is written for it.
        Assert.False(File.Exists(Path.Combine(ex.Folder, "作成先フォルダ", "demo-spring-mireno", J, "entity", "key", "MItemPK.java")))
    End Sub

    <Fact>
    Public Sub Csv_class_has_every_column_and_the_code_names()
        Dim csv = Done(ex.Out(J & "csv/MItemCsv.java"))
        Assert.Contains("TITLES = {""商品ID"", ""商品名"",", csv)
        Assert.Contains("""状態"", ""状態名"",", csv)
        Assert.Contains("private String itemStatusName;", csv)
    End Sub

    <Fact>
    Public Sub Forms_and_messages_carry_the_checks_and_labels()
        Dim form = Done(ex.Out(J & "form/MItemForm.java"))
        ' One expected string mixes line endings: vbCrLf after the first annotation and vbLf after
        ' the second. Both must match as written.
        Assert.Contains("@NotBlank(groups={GroupOrder1.class})" & vbCrLf & vbTab & "@Size(min = 0, max = 50, groups={GroupOrder1.class})" & vbLf & vbTab & "@CheckFull(groups={GroupOrder2.class})", form)
        Assert.Contains("import com.mireno.demo.validation.CheckHalfDigit;", form)
        Assert.Contains("private String itemKbn = ""1"";", form)
        Assert.Contains("private MultipartFile itemImageImageFile;", form)
        Assert.DoesNotContain("insDt", form)
        Dim srch = Done(ex.Out(J & "form/MItemSrchForm.java"))
        Assert.Contains("private List<String> itemStatus;", srch)
        Assert.Contains("private Long priceFrom;", srch)
        Dim joinP = Done(ex.Out(J & "form/OrdersJoinPForm.java"))
        Assert.Contains("public class OrdersJoinPForm extends OrdersForm {", joinP)
        Assert.Contains("List<OrderDetailJoinCForm> orderDetailJoinCFormList", joinP)
        Assert.Contains("BeanUtils.copyProperties(new OrdersForm( orders.getOrderId(),", ex.Out(J & "service/impl/OrdersServiceImpl.java"))
        Dim child = Done(ex.Out(J & "form/OrderDetailJoinCForm.java"))
        ' The join child form leaves out orderId, its parent's key.
        Assert.DoesNotContain("orderId", child)
        Assert.Contains("private Long lineNo;", child)
        Assert.Contains("private String prefName;", Done(ex.Out(J & "form/MShopSrchForm.java")))
        ' These three forms are only checked for leftover placeholders.
        For Each f In {"MItemInsUpdListForm", "SessionMItemSrchForm", "SessionMItemSrchOrderForm"}
            Done(ex.Out(J & "form/" & f & ".java"))
        Next
        Dim msg = Done(ex.Out("src/main/resources/messages.properties"))
        Assert.Contains("#商品" & vbCrLf & "mItemForm.itemId=『商品ID』", msg)
        Assert.Contains("typeMismatch.mItemForm.price=『価格』は数字で入力してください", msg)
        Assert.Contains("mItemSrchForm.releaseDateFrom=『発売日From』", msg)
        ' Indexed entries are expected up to [9] for the item list form and up to [4] for the join
        ' child list.
        Assert.Contains("mItemFormList[9].itemName=『商品名』", msg)
        Assert.Contains("orderDetailJoinCFormList[4].productName=『商品名』", msg)
        Assert.Contains("CheckHalfDigit={0}は半角数字で入力してください。", msg)
    End Sub

    <Fact>
    Public Sub Mail_texts_list_the_items_and_leave_out_the_parent_keys()
        Const M As String = "src/main/resources/templates/mail/members/admin/"
        Dim mail = Done(ex.Out(M & "mItemITMInsMail.txt"))
        Assert.Contains("商品名：[[${data.itemName}]]" & vbCrLf & "商品コード：", mail)
        Assert.Contains("状態：[[${data.itemStatus}]] [[${data.itemStatusName}]]", mail)
        Assert.DoesNotContain("登録日時", mail)
        Dim forParent = Done(ex.Out(M & "orderDetailODTInsMailForParent.txt"))
        ' The ForParent mail leaves out orderId, while the child's own mail keeps it. No ForParent
        ' mail exists for orders itself.
        Assert.DoesNotContain("orderId", forParent)
        Assert.Contains("----------" & vbLf & "明細番号：[[${data.lineNo}]]", forParent)
        Assert.Contains("[[${data.orderId}]]", ex.Out(M & "orderDetailODTInsMail.txt"))
        Assert.False(File.Exists(Path.Combine(ex.Folder, "作成先フォルダ", "demo-spring-mireno", M, "ordersORDInsMailForParent.txt")))
    End Sub

    <Fact>
    Public Sub Second_key_column_and_lower_case_types_map_to_a_key_class_and_Date()
        Dim changed As New Example(Sub(f)
                                       ' Row 12 of m_item gets key number 2 and the type datetime.
                                       ' Java型, for one, upper-cases the type before taking its
                                       ' first four letters, so datetime yields Date. Two key
                                       ' numbers make the entity use @IdClass(MItemPK.class).
                                       Example.SetCell(Path.Combine(f, "設計書.xlsx"), "m_item", 12, 5, "2")
                                       Example.SetCell(Path.Combine(f, "設計書.xlsx"), "m_item", 12, 7, "datetime")
                                   End Sub)
        Dim item = changed.Out(J & "entity/MItem.java")
        Assert.Contains("@IdClass(MItemPK.class)", item)
        ' The two spaces before nullable are part of the expected text and must match exactly.
        Assert.Contains("@Column(name = ""item_cd"",  nullable = true) @Id" & vbLf & vbTab & "private Date itemCd;", item)
        Assert.Contains("private Date itemCd;", changed.Out(J & "entity/key/MItemPK.java"))
        Assert.Contains("private Date itemCd;", changed.Out(J & "csv/MItemCsv.java"))
        Assert.Contains("typeMismatch.mItemForm.itemCd=", changed.Out("src/main/resources/messages.properties"))
    End Sub

    <Fact>
    Public Sub Required_image_on_the_join_child_is_checked_once_per_form_and_its_key_path_and_update_compile()
        Dim changed As New Example(Sub(f)
                                       Example.SetCell(Path.Combine(f, "設計書.xlsx"), "order_detail", 17, 10, "画像")
                                       Example.SetCell(Path.Combine(f, "設計書.xlsx"), "order_detail", 17, 12, "○")
                                   End Sub)
        ' Splitting on the method name and skipping the first piece leaves one piece per
        ' occurrence. Assert.Single therefore requires exactly one isSelectedNoteImageFile() in
        ' OrderDetailForm.
        Assert.Single(changed.Out(J & "form/OrderDetailForm.java").Split({"isSelectedNoteImageFile()"}, StringSplitOptions.None).Skip(1))
        Assert.Contains("public boolean isSelectedNoteImageFile()", changed.Out(J & "form/OrderDetailJoinCForm.java"))
        ' The update call passes the key parts joined by ~.
        Assert.Contains("orderDetail1.getNote(), orderDetail1.getOrderId() + ""~"" + orderDetail1.getLineNo());", changed.Out(J & "service/impl/OrderDetailServiceImpl.java"))
        Assert.Contains("orderDetailUpload.getNote()," & vbCrLf & vbTab & vbTab & vbTab & vbTab & "new ArrayList<>());", changed.Out(J & "service/impl/OrdersServiceImpl.java"))
    End Sub

    <Fact>
    Public Sub Small_level_key_maps_its_join_parent_once_and_fills_the_form()
        Dim changed As New Example(Sub(f)
                                       Dim book = Path.Combine(f, "設計書.xlsx")
                                       ' Row 2, column 12 of the constants sheet gets a text
                                       ' pairing m_city's three columns with m_shop's. Rows 12 to
                                       ' 14 of m_shop then get key numbers 2, 3 and 4 from r - 10.
                                       Example.SetCell(book, "★TOOL用コンスタント★", 2, 12, "m_city(area_cd,pref_cd,city_cd):m_shop(area_cd,pref_cd,city_cd)")
                                       For r = 12 To 14
                                           Example.SetCell(book, "m_shop", r, 5, CStr(r - 10))
                                       Next
                                   End Sub)
        Dim shop = changed.Out(J & "entity/MShop.java")
        Assert.Contains("private MCity cityCdObj;", shop)
        ' The city is reached only through cityCdObj, so no $mCity field may appear.
        Assert.DoesNotContain("$mCity", shop)
        Assert.Contains("mShop.getPrefCdObj(), mShop.getCityCdObj(),", changed.Out(J & "service/impl/MShopServiceImpl.java"))
    End Sub
End Class
