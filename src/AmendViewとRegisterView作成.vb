' Generates the admin edit and registration HTML templates for the table described on the active
' sheet. The first template is a combined AmendRegister page built from the markup of each
' display-ordered item. Separate Amend and Register pages follow, and then an UpCsv page that
' lists the columns a CSV upload may carry. When the table is registered as a join parent,
' 子一覧AmendViewとRegisterView作成 fills the combined page's placeholders with a repeating child-row
' table. While it does so, it switches アクティブシートIDX to the child sheet and sets C_JOIN_FORM to
' "Form", and it restores both before returning.
Imports SpringBootAutoCreate.Module2_Consts
Imports SpringBootAutoCreate.Module4_Utils

Public Class AmendViewとRegisterView作成
    Public Sub AmendViewとRegisterView作成()
        'オートクリエイト起点

        Dim s As Object
        Dim 項目行 As Object
        Dim テーブル名 As Object
        Dim 画像項目ファイル項目FLG As Object
        Dim viewとmodel作成cls As JSP項目値作成

        Dim data As Object
        Dim dataUpCsv As Object
        Dim 項目名Array2 As Object

        'キャメル化
        テーブル名 = キャメル変換(Cells(cont当テーブルID行, cont当テーブルID列), False)

        '継承クラスのイベントが走るため、親クラス初期化を明示的に実行
        viewとmodel作成cls = New JSP項目値作成

        'アップロードファイル項目がある場合、ファイル項目のバインドをしない様に変更（エンティティにtransientで宣言になるため）
        画像項目ファイル項目FLG = 画像項目ファイル項目あり()
        ' Cleared so the main table's items are built without the "Form" setting that the child
        ' routine sets and clears again.
        C_JOIN_FORM = ""

        'メインテーブル、子テーブル分、JSP文字列変換、strData変換
        data = ""
        項目名Array2 = DBコード項目Array作成(C_idx検索後表示項目順配列, "", "AV")
        ' Starts at 1, so slot 0 of the display-order array is not rendered; each item's markup is
        ' built in "AV" mode and joined with CRLF.
        For s = 1 To UBound(C_idx検索後表示項目順配列)
            項目行 = C_idx検索後表示項目順配列(s)
            data = data & viewとmodel作成cls.JSP項目値作成(項目行, "", "AV", 項目名Array2) & vbCrLf
        Next

        ' The joined item markup is wrapped in the AmendRegister template, with the table name
        ' upper-cased and the table ID camel-cased.
        data = hinagata_AmendRegister作成(UCase(Cells(cont当テーブル名行, cont当テーブル名列)), テーブル名, data)

        ' The lookup key is the lower-cased table ID; only tables present in the join-parent map
        ' get a child section, and other tables are written unchanged.
        If Join親テーブル達マップ.Exists(LCase(Cells(cont当テーブルID行, cont当テーブルID列))) = True Then
            '子の必要情報を明示的に渡す方法
            data = 子一覧AmendViewとRegisterView作成(テーブル名, data, シート名配列達(アクティブシートIDX), Join親テーブル達マップ.Item(LCase(Cells(cont当テーブルID行, cont当テーブルID列))), 画像項目ファイル項目FLG)
        End If

        フォルダ指定File出力(
            "\作成先フォルダ\demo-spring-mireno\src\main\resources\templates\members\admin\" & テーブル名,
            テーブル名 & "AmendRegister.html", data)

        ' The Amend and Register pages receive only the names and the file-item flag, not the
        ' per-item markup.
        data = hinagata_Amend作成(UCase(Cells(cont当テーブル名行, cont当テーブル名列)), テーブル名, 画像項目ファイル項目FLG)
        フォルダ指定File出力(
            "\作成先フォルダ\demo-spring-mireno\src\main\resources\templates\members\admin\" & テーブル名,
            テーブル名 & "Amend.html", data)
        data = hinagata_Register作成(UCase(Cells(cont当テーブル名行, cont当テーブル名列)), テーブル名, 画像項目ファイル項目FLG)
        フォルダ指定File出力(
            "\作成先フォルダ\demo-spring-mireno\src\main\resources\templates\members\admin\" & テーブル名,
            テーブル名 & "Register.html", data)

        ' Builds the upload column list by walking item rows from cont項目開始行 until the first empty
        ' ID cell.
        dataUpCsv = ""
        s = cont項目開始行
        Do While Cells(s, cont項目名ID列) <> ""
            ' And binds tighter than Or, so a row is skipped when it is 登録日時, when it is 更新日時, or
            ' when its check content starts with シーケンス.
            If Cells(s, cont項目名日本語列) = "登録日時" Or Cells(s, cont項目名日本語列) = "更新日時" Or Cells(s, cont項目チェック内容列) <> "" And Len(Cells(s, cont項目チェック内容列)) >= 5 And Left(Cells(s, cont項目チェック内容列), 5) = "シーケンス" Then
            Else
                dataUpCsv = dataUpCsv & キャメル変換(Cells(s, cont項目名ID列), False) & ","
            End If
            s = s + 1
        Loop
        ' Guards the trim so an all-skipped table leaves an empty list instead of calling Left
        ' with a negative length.
        If dataUpCsv <> "" Then
            dataUpCsv = Left(dataUpCsv, Len(dataUpCsv) - 1)
        End If
        'テーブル名前提なのは、テーブル毎に別々のCSVフォーマットになるため
        '複数テーブルは同時に選べない仕様
        data = hinagata_UpCsv作成(UCase(Cells(cont当テーブル名行, cont当テーブル名列)), テーブル名, dataUpCsv)
        フォルダ指定File出力(
            "\作成先フォルダ\demo-spring-mireno\src\main\resources\templates\members\admin\" & テーブル名,
            テーブル名 & "UpCsv.html",
                            data)
        viewとmodel作成cls = Nothing
    End Sub

    ''' <summary>
    ''' Replaces the child-list placeholders in 変換後data and returns the result. All parameters are
    ''' ByRef, so the caller's 画像項目ファイル項目FLG can be switched to True here.
    ''' </summary>
    Public Function 子一覧AmendViewとRegisterView作成(ByRef プログラム名 As String, ByRef 変換後data As String, ByRef 現在のシート名 As String, ByRef Joinテーブルマップ As Scripting.Dictionary, ByRef 画像項目ファイル項目FLG As Boolean) As Object
        Dim i As Object
        Dim j As Object
        Dim row As Object
        Dim gyou_su1 As Object
        Dim arrJoinテーブル主キー As Object
        Dim Gyou_ichi As Object
        Dim Matrix_line_su As Object
        Dim 一行項目数 As Object
        Dim Gyou_ichi_i As Object
        Dim dataTitle As Object
        Dim 見出しカウンター As Object
        Dim dataInputJoin As Object
        Dim dataInput As Object
        Dim dataInput2 As Object
        Dim 項目名Array2 As Object

        ' Holds placeholder/value pairs, with column 1 as the placeholder and column 2 as its
        ' value; rows are overwritten between template calls rather than cleared.
        Dim dat(10, 2) As Object
        Dim ret As Object
        Dim buff As Object
        Dim 子プログラム名 As Object

        Dim cls As New JSP項目値作成
        Dim dim項目名Array() As Object
        Dim dim項目名Array2() As Object

        '「frmAutoCreate.AmendViewとRegisterView作成」から呼ばれる時
        C_JOIN_FORM = "Form"

        ' The child table's primary-key IDs arrive as one comma-separated string.
        arrJoinテーブル主キー = Split(Joinテーブルマップ.Item("子テーブル主キー"), ",")
        アクティブシートIDX = シートIDXMap(Public_Joinテーブルマップ.Item("子テーブルシート名"))

        ' The file-item check runs again only when the parent found none, so a True from the
        ' parent is kept.
        If 画像項目ファイル項目FLG = False Then
            'アップロードファイル項目がある場合、ファイル項目のバインドをしない様に変更（エンティティにtransientで宣言になるため）
            画像項目ファイル項目FLG = 画像項目ファイル項目あり()
        End If

        子プログラム名 = キャメル変換(Cells(cont当テーブルID行, cont当テーブルID列), False)

        '-------------------------------------------------
        '   ■項目名自動取得
        '-------------------------------------------------
        ReDim dim項目名Array(0)
        ' Slot 0 of both arrays stays unused; i and gyou_su1 are the next free indexes, starting
        ' at 1.
        ReDim dim項目名Array2(0)
        row = cont項目開始行
        i = 1
        gyou_su1 = 1

        ' Collects two row lists. dim項目名Array holds the list columns and excludes the child key
        ' items, matched case-insensitively. dim項目名Array2 holds every item except the two
        ' timestamps.
        Do While Cells(row, cont項目名ID列) <> ""
            If Cells(row, cont項目名日本語列) = "登録日時" Or Cells(row, cont項目名日本語列) = "更新日時" Then
                '何もしない、次の行に移る
            Else
                ret = True
                For j = 0 To UBound(arrJoinテーブル主キー)
                    If LCase(Cells(row, cont項目名ID列)) = LCase(arrJoinテーブル主キー(j)) Then
                        ret = False
                    End If
                Next
                '一覧出力項目かをチェック
                If ret = True Then
                    ReDim Preserve dim項目名Array(i)
                    dim項目名Array(i) = row
                    i = i + 1
                End If
                ReDim Preserve dim項目名Array2(gyou_su1)
                dim項目名Array2(gyou_su1) = row
                gyou_su1 = gyou_su1 + 1
            End If
            row = row + 1
        Loop

        ' Because slot 0 is empty, UBound equals the number of list columns.
        Matrix_line_su = (UBound(dim項目名Array, 1))
        '１枚当たりの行数
        Gyou_ichi = 1
        ' Records with more columns than C_LIST_1Line_ITEM_SU are split over two table rows.
        If Matrix_line_su > C_LIST_1Line_ITEM_SU Then
            Gyou_ichi = 2
        End If
        一行項目数 = Int(Matrix_line_su / Gyou_ichi)
        ' Rounds up. With 7 columns on 2 rows, Int(3.5)=3 and 3*2<7, so the first row takes 4
        ' columns and the second row takes columns 5 to 7.
        If 一行項目数 * Gyou_ichi < Matrix_line_su Then
            一行項目数 = 一行項目数 + 1
        End If

        dataTitle = ""
        見出しカウンター = 0
        C_ROWSPAN = ""
        ' In two-row mode the № cell spans both rows, and the header opens its own <tr>.
        If Gyou_ichi > 1 Then
            C_ROWSPAN = " rowspan=""" & Gyou_ichi & """"
            dataTitle = dataTitle & vbTab & vbTab & vbTab & "<tr>" & vbCrLf
        End If
        dataTitle = dataTitle & hinagata_ListView_タイトルTD("№", "", "", "") & vbCrLf
        見出しカウンター = 見出しカウンター + 1

        項目名Array2 = DBコード項目Array作成(dim項目名Array2, "", "タイトルTD2")

        '------------------------------------------------------------
        'ListViewの見出しを作る
        For i = 1 To UBound(dim項目名Array, 1)
            ' The counter is already 1 after the № cell, so exactly 一行項目数 headers go into the
            ' first row.
            If 見出しカウンター > 一行項目数 Then Exit For
            C_ROWSPAN = ""
            ' With uneven rows (7 columns against 4*2=8 cells), the last header in the first row
            ' spans both rows to fill the gap under it.
            If (一行項目数 * Gyou_ichi <> Matrix_line_su) And 見出しカウンター = 一行項目数 Then
                C_ROWSPAN = " rowspan=""" & Gyou_ichi & """"
            End If
            row = dim項目名Array(i)
            dataTitle = dataTitle & cls.JSP項目値作成(row, "", "タイトルTD2", 項目名Array2) & vbCrLf
            見出しカウンター = 見出しカウンター + 1
        Next
        C_ROWSPAN = ""
        ' The operations header cell also spans every row.
        If Gyou_ichi > 1 Then
            C_ROWSPAN = " rowspan=""" & Gyou_ichi & """"
        End If

        dat(1, 1) = "■{PRG_NAME}■"
        dat(2, 1) = "■{CHILD_PRG_NAME}■"
        dat(1, 2) = プログラム名
        dat(2, 2) = キャメル変換(Cells(cont当テーブルID行, cont当テーブルID列), False)

        ' The operations header embeds the add-row snippet, filled with the parent and child
        ' program names.
        buff = "操作<br/>" & hinagataグループ名指定のhinagata変換(hinagataResourcesViewParts, "hinagata_AmendRegister_行追加.txt", dat)
        dataTitle = dataTitle & hinagata_ListView_タイトルTD(buff, "", "", "") & vbCrLf
        If Gyou_ichi > 1 Then
            dataTitle = dataTitle & vbTab & vbTab & vbTab & "</tr>" & vbCrLf
        End If
        見出しカウンター = 見出しカウンター + 1

        項目名Array2 = DBコード項目Array作成(dim項目名Array2, "", "タイトルTD2")

        ' The second header row holds the remaining columns, none of them with a rowspan.
        If Gyou_ichi > 1 Then
            dataTitle = dataTitle & vbTab & vbTab & vbTab & "<tr>" & vbCrLf
            Gyou_ichi_i = 1
            '------------------------------------------------------------
            'ListViewの見出しを作る
            For i = 一行項目数 + 1 To UBound(dim項目名Array, 1)
                row = dim項目名Array(i)
                C_ROWSPAN = ""
                dataTitle = dataTitle & cls.JSP項目値作成(row, "", "タイトルTD2", 項目名Array2) & vbCrLf
            Next
            dataTitle = dataTitle & vbTab & vbTab & vbTab & "</tr>" & vbCrLf
        End If

        ' Emits a hidden-field snippet for every list column; the result fills
        ' ■{LISTS_REGISTER_MODE_HIDDEN}■.
        For i = 1 To UBound(dim項目名Array, 1)
            row = dim項目名Array(i)
            dat(1, 1) = "■{CHILD_PRG_NAME}■"
            dat(2, 1) = "■{ITEM_NAME}■"
            dat(1, 2) = キャメル変換(Cells(cont当テーブルID行, cont当テーブルID列), False)
            dat(2, 2) = キャメル変換(Cells(row, cont項目名ID列), False)

            dataInputJoin = dataInputJoin & hinagataグループ名指定のhinagata変換(hinagataResourcesViewParts, "hinagata_AmendRegister_通常項目HIDDEN.txt", dat) & vbCrLf
        Next

        C_ROWSPAN = ""
        dataInput = ""
        C_ROWSPAN = ""
        If Gyou_ichi > 1 Then
            C_ROWSPAN = " rowspan=""" & Gyou_ichi & """"
        End If

        ' The first data cell shows the Thymeleaf iteration count and spans all rows of the
        ' record.
        dataInput = dataInput & "                <td align=""center""" & C_ROWSPAN & " bgcolor=""#FFFFFF"" th:text=""${status.count}""></td>" & ControlChars.Cr & ControlChars.Lf

        '-------------------------------------------------------------
        '１枚あたりの行数の行
        Gyou_ichi_i = 1

        項目名Array2 = DBコード項目Array作成(dim項目名Array2, "", "LRV")

        For i = 1 To UBound(dim項目名Array, 1)
            ' Uses the same split rule as the header: Gyou_ichi_i counts the emitted cells, and
            ' the last first-row cell gets the rowspan when the rows are uneven.
            If Gyou_ichi_i > 一行項目数 Then Exit For
            C_ROWSPAN = ""
            If (一行項目数 * Gyou_ichi <> Matrix_line_su) And Gyou_ichi_i = 一行項目数 Then
                C_ROWSPAN = " rowspan=""" & Gyou_ichi & """"
            End If

            row = dim項目名Array(i)

            ' A key item gets two variants: "LRVjoin" markup when the row's existKbn is empty and
            ' "LAVjoin" markup otherwise.
            If Cells(row, contPK列) <> "" Then
                dataInput = dataInput & "                <th:block th:if=""*{" & 子プログラム名 & "JoinCFormList[__${status.index}__].existKbn == ''}"">" & vbCrLf
                dataInput = dataInput & cls.JSP項目値作成(row, "", "LRVjoin", 項目名Array2) & vbCrLf
                dataInput = dataInput & "                </th:block>" & vbCrLf

                dataInput = dataInput & "                <th:block th:if=""*{" & 子プログラム名 & "JoinCFormList[__${status.index}__].existKbn != ''}"">" & vbCrLf
                dataInput = dataInput & cls.JSP項目値作成(row, "", "LAVjoin", 項目名Array2) & vbCrLf
                dataInput = dataInput & "                </th:block>" & vbCrLf
            Else
                dataInput = dataInput & cls.JSP項目値作成(row, "", "LRVjoin", 項目名Array2) & vbCrLf
            End If
            Gyou_ichi_i = Gyou_ichi_i + 1
        Next

        '2行目以降の行
        dataInput2 = ""
        ' The whole second row is wrapped in a block that renders only when the row's delKbn is
        ' empty.
        If Gyou_ichi > 1 Then
            dataInput2 = dataInput2 & vbTab & vbTab & vbTab & " <th:block th:if=""*{" & 子プログラム名 & "JoinCFormList[__${status.index}__].delKbn == ''}"">" & vbCrLf
            dataInput2 = dataInput2 & vbTab & vbTab & vbTab & "<tr>" & vbCrLf
            Gyou_ichi_i = 1
            項目名Array2 = DBコード項目Array作成(dim項目名Array2, "", "LRV")
            For i = 一行項目数 + 1 To UBound(dim項目名Array, 1)
                row = dim項目名Array(i)
                C_ROWSPAN = ""
                If Cells(row, contPK列) <> "" Then
                    dataInput2 = dataInput2 & "                <th:block th:if=""*{" & 子プログラム名 & "JoinCFormList[__${status.index}__].existKbn == ''}"">" & vbCrLf
                    dataInput2 = dataInput2 & cls.JSP項目値作成(row, "", "LRVjoin", 項目名Array2) & vbCrLf
                    dataInput2 = dataInput2 & "                </th:block>" & vbCrLf

                    dataInput2 = dataInput2 & "                <th:block th:if=""*{" & 子プログラム名 & "JoinCFormList[__${status.index}__].existKbn != ''}"">" & vbCrLf
                    dataInput2 = dataInput2 & cls.JSP項目値作成(row, "", "LAVjoin", 項目名Array2) & vbCrLf
                    dataInput2 = dataInput2 & "                </th:block>" & vbCrLf
                Else
                    dataInput2 = dataInput2 & cls.JSP項目値作成(row, "", "LRVjoin", 項目名Array2) & vbCrLf
                End If
            Next
            dataInput2 = dataInput2 & vbTab & vbTab & vbTab & "</tr>" & vbCrLf
            dataInput2 = dataInput2 & vbTab & vbTab & vbTab & " </th:block>" & vbCrLf
        End If

        C_ROWSPAN = ""
        If Gyou_ichi > 1 Then
            C_ROWSPAN = " rowspan=""" & Gyou_ichi & """"
        End If

        '----------------------------------------------------------
        '固定追加項目の自動追加
        dat(1, 1) = "■{CHILD_TITLE}■"
        ' Rows 1 to 7 of dat now carry the final substitutions, overwriting the pairs used earlier
        ' for the snippets.
        dat(2, 1) = "■{LIST_TITLES_REGISTER_MODE}■"
        dat(3, 1) = "■{CHILD_PRG_NAME}■"
        dat(4, 1) = "■{LISTS_REGISTER_MODE_HIDDEN}■"
        dat(5, 1) = "■{LISTS_REGISTER_MODE2}■"
        dat(6, 1) = "■{LISTS_REGISTER_MODE4}■"
        dat(7, 1) = "■{ROWSPAN}■"

        dat(1, 2) = UCase(Cells(cont当テーブル名行, cont当テーブル名列))
        dat(2, 2) = dataTitle
        dat(3, 2) = キャメル変換(Cells(cont当テーブルID行, cont当テーブルID列), False)
        dat(4, 2) = dataInputJoin
        dat(5, 2) = dataInput
        dat(6, 2) = dataInput2
        ' In two-row mode this is the rowspan attribute set just above; in one-row mode it is an
        ' empty string.
        dat(7, 2) = C_ROWSPAN
        変換後data = 文字列変換(変換後data, dat)
        ' Cleared here so later main-table generation runs without the join-form setting.
        C_JOIN_FORM = ""

        cls = Nothing

        'ムダな処理に見えるが、一旦複数シート可の状態に戻すためです。
        '戻さないと他のシートは全て以降子一覧作成されなくなります。
        アクティブシートIDX = シートIDXMap(現在のシート名)

        ' The returned text is also already stored in the caller's variable, because 変換後data is
        ' passed ByRef.
        Return 変換後data
    End Function
End Class
