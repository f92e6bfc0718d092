Imports SpringBootAutoCreate.Module2_Consts
Imports SpringBootAutoCreate.Module4_Utils

Public Class RegisterList作成
    ''' <summary>Writes &lt;prg&gt;RegisterList.html: LIST_MAXLINE input rows of &lt;prg&gt;FormList over C_idxRegister表示項目順配列.</summary>
    Public Sub RegisterList作成()
        ' キャメル変換 with False turns the sheet's table id into the name used for both the output
        ' subfolder and the file name prefix.
        Dim テーブル名 = キャメル変換(Cells(cont当テーブルID行, cont当テーブルID列), False)
        C_JOIN_FORM = ""
        ' 一覧作成 returns an array whose elements 0, 1 and 2 fill the title, REGISTER_MODE2 and
        ' REGISTER_MODE4 placeholders of RegisterList.txt below.
        Dim 一覧 = ListViewとActionStrView作成.一覧作成(New JSP項目値作成, C_idxRegister表示項目順配列, "タイトルTD2", "LRV", "${status.count}", "")
        フォルダ指定File出力(C_BASE_RESRC_TEMP_MEMBRS_DIR & "\" & テーブル名, テーブル名 & "RegisterList.html",
            画面作成("RegisterList.txt", "■{TITLE}■", UCase(Cells(cont当テーブル名行, cont当テーブル名列)), "■{PRG_NAME}■", テーブル名, "■{LIST_MAXLINE}■", LIST_MAXLINE,
                "■{LIST_TITLES_REGISTER_MODE}■", 一覧(0), "■{LISTS_REGISTER_MODE2}■", 一覧(1), "■{LISTS_REGISTER_MODE4}■", 一覧(2),
                "■{ENCTYPE}■", If(画像項目ファイル項目あり(), " enctype=""multipart/form-data""", "")))
    End Sub
End Class
