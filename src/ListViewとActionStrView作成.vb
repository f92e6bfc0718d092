Imports SpringBootAutoCreate.Module2_Consts
Imports SpringBootAutoCreate.Module4_Utils

Public Class ListViewとActionStrView作成
    Private Const T4 As String = vbTab & vbTab & vbTab & vbTab

    ''' <summary>Writes &lt;prg&gt;List.html (search form, result list, paging) and &lt;prg&gt;ActionStr.html (per-row links).</summary>
    Public Sub ListViewとActionStrView作成()
        Dim テーブル名 = キャメル変換(Cells(cont当テーブルID行, cont当テーブルID列), False)
        Dim cls As New JSP項目値作成
        Dim 検索 = ""
        C_JOIN_FORM = ""
        Dim 項目配列 = DBコード項目Array作成(C_idx検索項目順配列, "", "SV")
        For i = 1 To UBound(C_idx検索項目順配列)
            If C_idx検索項目順配列(i) IsNot Nothing Then 検索 = 検索 & cls.JSP項目値作成(C_idx検索項目順配列(i), "", "SV", 項目配列) & vbCrLf
        Next
        Dim 一覧 = 一覧作成(cls, C_idx検索後表示項目順配列, "タイトルTD", "LV", "${" & テーブル名 & "Page.number * " & LIST_MAXLINE & " + status.count}", "操作")
        フォルダ指定File出力(C_BASE_RESRC_TEMP_MEMBRS_DIR & "\" & テーブル名, テーブル名 & "List.html",
            画面作成("List.txt", "■{TITLE}■", UCase(Cells(cont当テーブル名行, cont当テーブル名列)), "■{PRG_NAME}■", テーブル名, "■{SEARCH_ITEMS}■", 検索,
                "■{LIST_TITLES_LSTMODE}■", 一覧(0), "■{LISTS_LSTMODE}■", 一覧(1), "■{LISTS_LSTMODE3}■", 一覧(2),
                "■{COUNT_1_LINE_TITLE}■", 一覧(3), "■{ROWSPAN}■", C_ROWSPAN, "■{NOT_FOUND_MOJI}■", "該当するデータがありませんでした。"))

        Dim 引数 = ""
        Dim 隠し = ""
        For Each k In キー項目名達()
            引数 = 引数 & If(引数 = "", "", ", ") & k & "=${" & テーブル名 & "." & k & "}"
            隠し = 隠し & "<input type=""hidden"" name=""" & k & """ th:value=""${" & テーブル名 & "." & k & "}"">"
        Next
        フォルダ指定File出力(C_BASE_RESRC_TEMP_MEMBRS_DIR & "\" & テーブル名, テーブル名 & "ActionStr.html",
            画面作成("ActionStr.txt", "■{PRG_NAME}■", テーブル名, "■{KEY_PARAMS}■", 引数, "■{KEY_HIDDENS}■", 隠し))
    End Sub

    ''' <summary>
    ''' The list layout of 子一覧DetailView作成 over 行達 (1-based rows): { header rows, first data row cells (№ first),
    ''' second data row with its own &lt;tr&gt; or "", first-row column count }. Past C_LIST_1Line_ITEM_SU items the list
    ''' is split over two rows, the last first-row cell spanning both when the split is uneven; № and 操作 (when
    ''' given) span both. C_ROWSPAN is left as the full rowspan for the caller's 操作 data cell.
    ''' </summary>
    Public Shared Function 一覧作成(ByVal cls As JSP項目値作成, ByVal 行達 As Object, ByVal タイトル種類 As String, ByVal 値種類 As String, ByVal 番号式 As String, ByVal 操作 As String) As Object()
        Dim 項目数 = UBound(行達)
        Dim 分割数 = If(項目数 > C_LIST_1Line_ITEM_SU, 2, 1)
        Dim 一行 = Int(項目数 / 分割数)
        If 一行 * 分割数 < 項目数 Then 一行 = 一行 + 1
        Dim 全 = If(分割数 > 1, " rowspan=""" & 分割数 & """", "")
        C_ROWSPAN = 全
        Dim タイトル = hinagata_ListView_タイトルTD("№", "", "", "") & vbCrLf
        Dim タイトル2 = ""
        Dim 行1 = T4 & "<td align=""center""" & 全 & " th:text=""" & 番号式 & """></td>" & vbCrLf
        Dim 行2 = ""
        Dim 配列T = DBコード項目Array作成(行達, "", タイトル種類)
        Dim 配列V = DBコード項目Array作成(行達, "", 値種類)
        For i = 1 To 項目数
            C_ROWSPAN = If(i = 一行 And 一行 * 分割数 <> 項目数, 全, "")
            If i <= 一行 Then
                タイトル = タイトル & cls.JSP項目値作成(行達(i), "", タイトル種類, 配列T) & vbCrLf
                行1 = 行1 & cls.JSP項目値作成(行達(i), "", 値種類, 配列V) & vbCrLf
            Else
                タイトル2 = タイトル2 & cls.JSP項目値作成(行達(i), "", タイトル種類, 配列T) & vbCrLf
                行2 = 行2 & cls.JSP項目値作成(行達(i), "", 値種類, 配列V) & vbCrLf
            End If
        Next
        C_ROWSPAN = 全
        If 操作 <> "" Then タイトル = タイトル & hinagata_ListView_タイトルTD(操作, "", "", "") & vbCrLf
        If 分割数 > 1 Then
            タイトル = vbTab & vbTab & vbTab & "<tr>" & vbCrLf & タイトル & vbTab & vbTab & vbTab & "</tr>" & vbCrLf & vbTab & vbTab & vbTab & "<tr>" & vbCrLf & タイトル2 & vbTab & vbTab & vbTab & "</tr>" & vbCrLf
            行2 = vbTab & vbTab & vbTab & "<tr>" & vbCrLf & 行2 & vbTab & vbTab & vbTab & "</tr>" & vbCrLf
        End If
        Return New Object() {タイトル, 行1, 行2, 一行 + If(操作 <> "", 2, 1)}
    End Function
End Class
