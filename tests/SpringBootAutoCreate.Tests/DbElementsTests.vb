<Collection("example")>
Public Class DbElementsTests
    Private ReadOnly ex As Example

    Public Sub New(example As ExampleRun)
        ex = example
    End Sub

    ' The parts land only in the controller (helper A's templates), so this reads the maps the run builds.
    <Fact>
    Public Sub M_city_uses_the_area_element_down_to_中分類_with_parts_named_from_the_code_list()
        Dim area As Scripting.Dictionary = DbElement達マップ("area")
        Assert.Equal("import com.mireno.demo.entity.MPref;", area("02_01_02_MidPackageEntity部品"))
        Assert.Equal("model.addAttribute(""■{lrgKeyId}■EleList"", dbElements.getAreaNameList());" & vbLf &
                     "model.addAttribute(""■{midKeyId}■EleList"", dbElements.getPrefNameList(form.get■{LrgKeyId}■()));",
                     area("02_06_02_GetDbEleAryLrgMid部品"))
        Assert.Equal("city_cd", area("■{smlItemCol}■"))
        Module4_Utils.エクセル読込(ex.Workbook)
        アクティブシートIDX = シートIDXMap("m_city")
        Dim city As New Scripting.Dictionary
        Call New テーブル内DbElement達マップ作成().テーブル内DbElement達マップ作成(city, New Scripting.Dictionary, False)
        Dim c As Scripting.Dictionary = city("area")
        Assert.Equal("中分類", c("分類WK"))
        Assert.Equal("AreaCd", c("■{LrgKeyId}■"))
        Assert.Equal("prefCd", c("■{midKeyId}■"))
        Assert.Equal("検索・入力Ajax", c("■{MidKeyChk}■"))
        Assert.Equal("", c("■{SmlKeyId}■"))
    End Sub

    <Fact>
    Public Sub Element_id_missing_from_the_code_list_is_reported()
        Dim bad As New Example(Sub(f) Example.SetCell(Path.Combine(f, "設計書.xlsx"), "m_city", 11, 9, "db.area.中分類.nosuch"))
        Assert.Contains("エラー：「m_city」の「pref_cd」のコード値指定「db.area.中分類.nosuch」はコード一覧表にありません。", bad.Log)
    End Sub
End Class
