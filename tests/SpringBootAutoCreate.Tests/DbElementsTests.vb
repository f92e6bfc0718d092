''' <summary>
''' Checks how code-list elements reach the generated controllers. m_city uses the area element down
''' to 中分類, m_shop gets the city-level list, and m_item uses no element. A further test checks that
''' an element ID unknown to the code list is reported in the log.
''' </summary>
<Collection("example")>
Public Class DbElementsTests
    Private ReadOnly ex As Example

    Public Sub New(example As ExampleRun)
        ex = example
    End Sub

    <Fact>
    Public Sub M_city_uses_the_area_element_down_to_中分類_with_parts_named_from_the_code_list()
        Dim city = ex.Out("src/main/java/com/mireno/demo/controller/admin/MCityController.java")
        Assert.Contains("import com.mireno.demo.entity.MArea;", city)
        Assert.Contains("import com.mireno.demo.entity.MPref;", city)
        Assert.Contains("model.addAttribute(""prefCdEleList"", dbElements.getPrefNameList(form.getAreaCd()));", city)
        Assert.Contains("form.setPrefName(dbElements.getPrefName(form.getAreaCd(), form.getPrefCd()));", city)
        Assert.DoesNotContain("getCityNameList", city)
        Assert.Contains("dbElements.getCityNameList(form.getAreaCd(), form.getPrefCd())", ex.Out("src/main/java/com/mireno/demo/controller/admin/MShopController.java"))
        Assert.DoesNotContain("dbElements.", ex.Out("src/main/java/com/mireno/demo/controller/admin/MItemController.java"))
    End Sub

    <Fact>
    Public Sub Element_id_missing_from_the_code_list_is_reported()
        ' This names a 中分類 element ID that is absent from the code list. The log must then carry
        ' the error line, prefixed エラー：.
        Dim bad As New Example(Sub(f) Example.SetCell(Path.Combine(f, "設計書.xlsx"), "m_city", 11, 9, "db.area.中分類.nosuch"))
        Assert.Contains("エラー：「m_city」の「pref_cd」のコード値指定「db.area.中分類.nosuch」はコード一覧表にありません。", bad.Log)
    End Sub
End Class
