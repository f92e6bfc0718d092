''' <summary>
''' Checks, against the shared example run, the DDL script, the common pages and the two code
''' classes. In a separate fresh run it also checks that a composite key's column order follows the
''' key numbers rather than the row order.
''' </summary>
<Collection("example")>
Public Class DdlTests
    Private ReadOnly ex As Example

    Public Sub New(example As ExampleRun)
        ex = example
    End Sub

    <Fact>
    Public Sub Ddl_and_common_files_are_written_for_every_table()
        Dim sql = ex.Out("sql/create_table.sql")
        ' Splitting on CREATE TABLE gives one more piece than there are occurrences, hence the -1,
        ' which expects seven tables.
        Assert.Equal(7, sql.Split({"CREATE TABLE "}, StringSplitOptions.None).Length - 1)
        Assert.Contains("`pref_name` VARCHAR(20) NOT NULL COMMENT '都道府県名'", sql)
        Assert.Contains("`unit_price` BIGINT COMMENT '単価'", sql)
        ' Line endings are normalized to vbLf, so the match does not depend on how the writer ends
        ' its lines.
        Assert.Contains("PRIMARY KEY (`area_cd`, `pref_cd`, `city_cd`)" & vbLf & ") ENGINE=InnoDB", sql.Replace(vbCrLf, vbLf))
        Assert.Contains("@{/members/admin/mShop/list}"">店舗</a>", ex.Out("src/main/resources/templates/side.html"))
        Assert.Contains("デモ管理システム", ex.Out("src/main/resources/templates/header.html"))
        Assert.Contains("<meta charset=""UTF-8"">", ex.Out("src/main/resources/templates/login.html"))
        Assert.Contains("Copyright (C) mireno demo", ex.Out("src/main/resources/templates/footer.html"))
        Assert.Contains("put(""COLOR"", ""01"", ""赤"");", ex.Out("src/main/java/com/mireno/demo/Elements.java"))
        Dim db = ex.Out("src/main/java/com/mireno/demo/DbElements.java")
        Assert.Contains("getPrefNameList(Object lrg) {" & vbLf & vbTab & vbTab & "return list(""SELECT e.prefCd, e.prefName FROM MPref e WHERE e.areaCd = ?1 ORDER BY e.prefCd"", lrg);", db.Replace(vbCrLf, vbLf))
        ' These three outputs must contain no unreplaced placeholder.
        For Each f In {"sql/create_table.sql", "src/main/resources/templates/template.html", "src/main/java/com/mireno/demo/DbElements.java"}
            Assert.DoesNotContain("■{", ex.Out(f))
        Next
    End Sub

    <Fact>
    Public Sub Composite_primary_key_follows_the_key_order_not_the_row_order()
        ' Swaps the key numbers in column 5 of order_detail rows 10 and 11. Row 11 becomes key 1,
        ' so line_no must come first.
        Dim swapped As New Example(Sub(f)
                                       Example.SetCell(Path.Combine(f, "設計書.xlsx"), "order_detail", 10, 5, "2")
                                       Example.SetCell(Path.Combine(f, "設計書.xlsx"), "order_detail", 11, 5, "1")
                                   End Sub)
        Assert.Contains("PRIMARY KEY (`line_no`, `order_id`)", swapped.Out("sql/create_table.sql"))
    End Sub
End Class
