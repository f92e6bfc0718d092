Imports SpringBootAutoCreate.Module2_Consts
Imports SpringBootAutoCreate.Module4_Utils

Public Class templateなどOtaasuke
    ''' <summary>
    ''' 共通のファイルを作る：templates の login/header/template/footer/side.html（★TOOL用コンスタント★ の M3・M4・M6）、
    ''' com.mireno.demo の Elements.java（コード一覧表の固定コード）と DbElements.java（大分類・中分類・小分類のコードテーブル参照）。
    ''' </summary>
    Public Sub templateなど_()
        ' All of these locals are untyped, so cell values, dictionary items and arrays are handled
        ' as late-bound Objects.
        Dim idx, r, i, 部品, id, KEY項目, 上位KEY達, 上位KEY, メニュー, 固定コード, DbElementメソッド達
        Dim 置換(,) As Object = New Object(100, 2) {}
        ' The position of a name in 分類達 is the level index i: 大分類 0, 中分類 1, 小分類 2. That index
        ' picks the Lrg/Mid/Sml part file and the slot in 上位KEY.
        Dim 分類達 = {"大分類", "中分類", "小分類"}

        ' This is set before any 置換 table is built, because the page replacements read this shared
        ' constant.
        C_SYSTEM_TITLE_KANJI = CellsForコンスタント(const_SYSTEM_TITLE_KANJI行, const_SYSTEM_TITLE_KANJI列)

        ' side.html のメニュー：一気にPGM作成が作るテーブルごとに一覧へのリンク
        メニュー = ""
        ' Sheets are indexed from 1. Only tables that 生成テーブルか accepts get a side-menu entry, and
        ' they appear in sheet order.
        For idx = 1 To UBound(シート配列達)
            If DDL文作成Otaasuke.生成テーブルか(idx) Then
                置換 = New Object(100, 2) {}
                置換(1, 1) = "■{prg_name}■"
                置換(1, 2) = キャメル変換(Trim(CellsOnIDX(idx, cont当テーブルID行, cont当テーブルID列)), False)
                置換(2, 1) = "■{TITLE}■"
                置換(2, 2) = Trim(CellsOnIDX(idx, cont当テーブル名行, cont当テーブル名列))
                メニュー = 先頭以外に改行付加(メニュー) & hinagataグループ名指定のhinagata変換(hinagataResources, "side_menu部品.txt", 置換)
            End If
        Next

        置換 = New Object(100, 2) {}
        置換(1, 1) = "■{SYSTEM_TITLE_KANJI}■"
        置換(1, 2) = C_SYSTEM_TITLE_KANJI
        置換(2, 1) = "■{TEL_HYOUJI}■"
        置換(2, 2) = CellsForコンスタント(const_TEL_HYOUJI行, const_TEL_HYOUJI列)
        置換(3, 1) = "■{COPYRIGHT_STR}■"
        置換(3, 2) = CellsForコンスタント(const_COPYRIGHT_STR行, const_COPYRIGHT_STR列)
        置換(4, 1) = "■{META_CHARSET}■"
        置換(4, 2) = C_META_CHARSET
        置換(5, 1) = "■{SideMenuItms}■"
        置換(5, 2) = メニュー
        ' All five pages are rendered from the one 置換 table, so each template uses only the
        ' placeholders it contains. The side menu built above is one of those values.
        For Each 部品 In {"login.html", "header.html", "template.html", "footer.html", "side.html"}
            フォルダ指定File出力(C_BASE_RESRC_TEMP_DIR, 部品, hinagataグループ名指定のhinagata変換(hinagataResources, 部品 & ".txt", 置換))
        Next

        ' コード一覧表：固定コードは Elements.java、大分類・中分類・小分類は DbElements.java のメソッド
        固定コード = ""
        DbElementメソッド達 = ""
        上位KEY達 = New Scripting.Dictionary
        r = constコード一覧表開始行
        ' The code list ends at the first row whose code ID is blank.
        Do Until Trim(CellsOnIDX(コード一覧表IDX, r, constコード一覧表コードID列)) = ""
            id = Trim(CellsOnIDX(コード一覧表IDX, r, constコード一覧表コードID列))
            i = Array.IndexOf(分類達, Trim(CellsOnIDX(コード一覧表IDX, r, constコード一覧表コード大中小分類列)))
            ' A row whose level is 大分類, 中分類 or 小分類 but whose idx is not above 0 matches neither
            ' branch and writes nothing.
            idx = DbElementsマップ作成.コードテーブルシートIDX(CellsOnIDX(コード一覧表IDX, r, constコード一覧表コードテーブル略名列))
            置換 = New Object(100, 2) {}
            If i < 0 Then
                置換(1, 1) = "■{ELEMENTS_CODE}■"
                置換(1, 2) = id
                置換(2, 1) = "■{CodeValue}■"
                置換(2, 2) = Trim(CellsOnIDX(コード一覧表IDX, r, constコード一覧表コード値列))
                置換(3, 1) = "■{CodeMeaning}■"
                置換(3, 2) = Trim(CellsOnIDX(コード一覧表IDX, r, constコード一覧表コード意味列))
                固定コード = 先頭以外に改行付加(固定コード) & hinagataグループ名指定のhinagata変換(hinagataElements, "01_01_ElementsPut部品.txt", 置換)
            ElseIf idx > 0 Then
                KEY項目 = Trim(CellsOnIDX(コード一覧表IDX, r, constコード一覧表コードKEY項目ID列))
                ' 上位KEY達 keeps, per code ID, the key items of the levels seen so far, so a 大分類 row
                ' must come before the 中分類 and 小分類 rows of the same ID. Example: a 大分類 row with
                ' key area_cd stores areaCd in slot 0, and a later 中分類 row with that ID gets
                ' ■{lrgKeyItem}■ = areaCd.
                If Not 上位KEY達.Exists(id) Then 上位KEY達.Add(id, New String(2) {})
                上位KEY = 上位KEY達(id)
                置換(1, 1) = "■{Tbl}■"
                置換(1, 2) = キャメル変換(Trim(CellsOnIDX(idx, cont当テーブルID行, cont当テーブルID列)), True)
                置換(2, 1) = "■{Name}■"
                置換(2, 2) = キャメル変換(Trim(CellsOnIDX(コード一覧表IDX, r, constコード一覧表コード分類名の項目ID列)), True)
                置換(3, 1) = "■{nameItem}■"
                置換(3, 2) = キャメル変換(Trim(CellsOnIDX(コード一覧表IDX, r, constコード一覧表コード分類名の項目ID列)), False)
                置換(4, 1) = "■{keyItem}■"
                置換(4, 2) = キャメル変換(KEY項目, False)
                置換(5, 1) = "■{lrgKeyItem}■"
                置換(5, 2) = 上位KEY(0)
                置換(6, 1) = "■{midKeyItem}■"
                置換(6, 2) = 上位KEY(1)
                上位KEY(i) = キャメル変換(KEY項目, False)
                ' For i = 1 the part file is 02_02_DbElementMid部品.txt. An extra vbCrLf goes in
                ' front of every method appended here.
                DbElementメソッド達 = 先頭以外に改行付加(DbElementメソッド達) & vbCrLf & hinagataグループ名指定のhinagata変換(hinagataElements, "02_0" & (i + 1) & "_DbElement" & {"Lrg", "Mid", "Sml"}(i) & "部品.txt", 置換)
            End If
            r = r + 1
        Loop
        置換 = New Object(100, 2) {}
        置換(1, 1) = "■{01_01_ElementsPuts}■"
        置換(1, 2) = 固定コード
        置換(2, 1) = "■{02_01_DbElementMethods}■"
        置換(2, 2) = DbElementメソッド達
        フォルダ指定File出力(C_BASE_SRC_DEMO_DIR, "Elements.java", hinagataグループ名指定のhinagata変換(hinagataElements, "01_00_Elements.txt", 置換))
        フォルダ指定File出力(C_BASE_SRC_DEMO_DIR, "DbElements.java", hinagataグループ名指定のhinagata変換(hinagataElements, "02_00_DbElements.txt", 置換))
    End Sub
End Class
