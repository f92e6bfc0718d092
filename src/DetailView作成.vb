''' <summary>
''' Generates a Thymeleaf detail-page template for the table described on the current sheet and
''' writes it as CRUDetail.html, where CRU is the camel-cased table ID. DetailView作成 first collects
''' the primary-key fields and the display-order fields. It fills the detail template through
''' hinagata_Detail作成. When the table is a join parent, it then passes that text to 子一覧DetailView作成.
''' That function switches アクティブシートIDX to the child sheet and builds header and data cells, split
''' over one or two table rows. It replaces the ■{...}■ placeholders, then points アクティブシートIDX back
''' at the parent sheet. C_ROWSPAN is shared state read by the cell builders, so it is reset or set
''' immediately before each builder call.
''' </summary>
Public Class DetailView作成

    Sub DetailView作成()
        Dim data, i, CRU, L項目一覧, maxX, maxIDX
        Dim H項目値()

        Dim シート名 = Cells(cont当テーブルID行, cont当テーブルID列)
        ' The camel-cased table ID serves as the object name inside ${...} expressions and as the
        ' output folder and file name.
        CRU = キャメル変換(シート名, False)

        ReDim H項目値(0)
        Dim ﾍｯﾀﾞｰ項目値作成 As New JSP項目値作成
        i = cont項目開始行
        maxIDX = 0
        ' The first pass finds the largest value in the PK column, reading until the item-ID cell
        ' is blank. This sizes the array, so the PK column is expected to hold key positions 1, 2,
        ' and so on.
        Do While Cells(i, cont項目名ID列) <> ""
            If Cells(i, contPK列) <> "" And Cells(i, contPK列) > maxIDX Then
                maxIDX = Cells(i, contPK列)
            End If
            i = i + 1
        Loop

        ' The second pass stores each key field's camel name at the index given by its PK value.
        ' Index 0 stays unused, and rows with a blank PK cell are skipped.
        ReDim H項目値(maxIDX)
        i = cont項目開始行
        Do While Cells(i, cont項目名ID列) <> ""
            If Cells(i, contPK列) <> "" Then
                H項目値(Cells(i, contPK列)) = キャメル変換(Cells(i, cont項目名ID列), False)
            End If
            i = i + 1
        Loop

        L項目一覧 = ""
        ' Each key adds one quoted fragment. For CRU "user" with keys id and code, this yields ` +
        ' '\'' + ${user.id} + '\','` followed by the same fragment for code.
        For i = 1 To UBound(H項目値)
            L項目一覧 = L項目一覧 & " + '\'' + ${" & CRU & "." & H項目値(i) & "} + '\','"
        Next
        data = ""

        Dim 表示項目配列 = DBコード項目Array作成(C_idx検索後表示項目順配列, "", "DV")
        For maxX = 1 To UBound(C_idx検索後表示項目順配列)
            i = C_idx検索後表示項目順配列(maxX)
            data = data & ﾍｯﾀﾞｰ項目値作成.項目値取得(i, "", "DV", 表示項目配列) & vbCrLf
        Next

        data = hinagata_Detail作成(UCase(Cells(cont当テーブル名行, cont当テーブル名列)), CRU, L項目一覧, data)
        ' The child list is appended only when the lower-cased table ID is a key in the
        ' join-parent map.
        If Join親テーブル達マップ.Exists(LCase(Cells(cont当テーブルID行, cont当テーブルID列))) Then
            data = 子一覧DetailView作成(data, シート名配列達(アクティブシートIDX), _
           Join親テーブル達マップ(LCase(Cells(cont当テーブルID行, cont当テーブルID列))))
        End If

        フォルダ指定File出力("\作成先フォルダ\demo-spring-mireno\src\main\resources\templates\members\admin\" & CRU, CRU & "Detail.html", data)

        ﾍｯﾀﾞｰ項目値作成 = Nothing

    End Sub

    ''' <summary>
    ''' 変換後data is both rewritten in place and returned. The caller stores the return value.
    ''' </summary>
    Function 子一覧DetailView作成(ByRef 変換後data As String, ByRef 現在のシート名 As String, ByRef Joinテーブルマップ As Scripting.Dictionary)
        Dim i, row, maxI1Line, 分割数, 項目配列, y
        Dim ReplaceArray(10, 2)
        Dim H項目値 As New JSP項目値作成

        Dim Join子主キー = Split(Joinテーブルマップ("子テーブル主キー"), ",")

        アクティブシートIDX = シートIDXMap(Public_Joinテーブルマップ("子テーブルシート名"))
        ' Both arrays are filled from index 1. The title list omits the child primary-key columns,
        ' while the data-column list keeps every row.
        Dim arrTitleColumnsIDX(0)
        Dim arrDataColumnsIDX(0)
        Dim 項目数 = 0
        Dim j: j = 1
        Dim データ列IDX: データ列IDX = 1

        row = cont項目開始行
        Do While Cells(row, cont項目名ID列) <> ""
            Dim bln主キー以外ｶﾗﾑFLG As Boolean = True

            For y = 0 To UBound(Join子主キー)
                If LCase(Cells(row, cont項目名ID列)) = LCase(Join子主キー(y)) Then
                    bln主キー以外ｶﾗﾑFLG = False
                End If
            Next
            If bln主キー以外ｶﾗﾑFLG = True Then
                ReDim Preserve arrTitleColumnsIDX(j)
                arrTitleColumnsIDX(j) = row
                j = j + 1
            End If
            ReDim Preserve arrDataColumnsIDX(データ列IDX)
            arrDataColumnsIDX(データ列IDX) = row
            データ列IDX = データ列IDX + 1

            row = row + 1
        Loop

        項目数 = UBound(arrTitleColumnsIDX)
        分割数 = 1
        ' When there are more non-key columns than fit on one line, the header and data cells are
        ' split across two rows.
        If 項目数 > C_LIST_1Line_ITEM_SU Then
            分割数 = 2
        End If

        ' This is ceiling division. For example, 7 columns over 2 rows gives Int(3.5) = 3; since
        ' 3*2 < 7, the result becomes 4.
        maxI1Line = Int(項目数 / 分割数)
        If maxI1Line * 分割数 < 項目数 Then
            maxI1Line = maxI1Line + 1
        End If

        Dim タイトルTD = ""
        C_ROWSPAN = ""
        Dim 行count = 0

        C_ROWSPAN = ""
        If 分割数 > 1 Then
            C_ROWSPAN = " rowspan=""" & 分割数 & """"
            タイトルTD = タイトルTD & vbTab & vbTab & vbTab & "<tr>" & vbCrLf
        End If
        タイトルTD = タイトルTD & hinagata_ListView_タイトルJoinTD("", "№") & vbCrLf
        行count = 行count + 1

        項目配列 = DBコード項目Array作成(arrDataColumnsIDX, "", "タイトルTD")
        For i = 1 To UBound(arrTitleColumnsIDX)
            ' 行count is already 1 after the № cell, so the first row takes columns 1..maxI1Line.
            ' The rest are added from maxI1Line + 1 below.
            If 行count > maxI1Line Then
                Exit For
            End If
            C_ROWSPAN = ""
            ' When the count does not divide evenly, the last cell of the first row spans both
            ' rows. With 7 columns, column 4 gets rowspan="2" and the second row holds columns 5
            ' to 7.
            If maxI1Line * 分割数 <> 項目数 And 行count = maxI1Line Then
                C_ROWSPAN = " rowspan=""" & 分割数 & """"
            End If
            j = arrTitleColumnsIDX(i)
            タイトルTD = タイトルTD & H項目値.項目値取得(j, "", "タイトルJoinTD", 項目配列) & vbCrLf
            行count = 行count + 1
        Next

        C_ROWSPAN = ""
        If 分割数 > 1 Then
            C_ROWSPAN = " rowspan=""" & 分割数 & """"
        End If

        C_ROWSPAN = ""
        If 分割数 > 1 Then
            C_ROWSPAN = " rowspan=""" & 分割数 & """"
        End If
        If 分割数 > 1 Then
            タイトルTD = タイトルTD & vbTab & vbTab & vbTab & "</tr>" & vbCrLf
        End If
        行count = 行count + 1

        項目配列 = DBコード項目Array作成(arrDataColumnsIDX, "", "タイトルTD")
        If 分割数 > 1 Then
            タイトルTD = タイトルTD & vbTab & vbTab & vbTab & "<tr>" & vbCrLf
            For i = maxI1Line + 1 To UBound(arrTitleColumnsIDX)
                j = arrTitleColumnsIDX(i)
                C_ROWSPAN = ""
                タイトルTD = タイトルTD & H項目値.項目値取得(j, "", "タイトルJoinTD", 項目配列) & vbCrLf
            Next
            タイトルTD = タイトルTD & vbTab & vbTab & vbTab & "</tr>" & vbCrLf
        End If

        C_ROWSPAN = ""
        Dim ﾃﾞｰﾀtr = ""
        C_ROWSPAN = ""
        If 分割数 > 1 Then
            C_ROWSPAN = " rowspan=""" & 分割数 & """"
        End If
        ﾃﾞｰﾀtr = ﾃﾞｰﾀtr & "                <td align=""center""" & C_ROWSPAN & " bgcolor=""#FFFFFF"" th:text=""${status.count}""></td>" & vbCr & vbLf
        Dim LV行数 = 1
        項目配列 = DBコード項目Array作成(arrDataColumnsIDX, "", "LV")
        For i = 1 To UBound(arrTitleColumnsIDX)

            ' This uses the same first-row cutoff and last-cell rowspan rule as the header loop,
            ' so header and data cells line up.
            If LV行数 > maxI1Line Then
                Exit For
            End If
            C_ROWSPAN = ""
            If maxI1Line * 分割数 <> 項目数 And LV行数 = maxI1Line Then
                C_ROWSPAN = " rowspan=""" & 分割数 & """"
            End If
            j = arrTitleColumnsIDX(i)
            ﾃﾞｰﾀtr = ﾃﾞｰﾀtr & H項目値.項目値取得(j, "", "LV", 項目配列) & vbCrLf
            LV行数 = LV行数 + 1

        Next

        Dim ﾃﾞｰﾀTR2 = ""
        If 分割数 > 1 Then
            ﾃﾞｰﾀTR2 = ﾃﾞｰﾀTR2 & vbTab & vbTab & vbTab & vbTab & "<tr>" & vbCrLf

            項目配列 = DBコード項目Array作成(arrDataColumnsIDX, "", "LV")
            For i = maxI1Line + 1 To UBound(arrTitleColumnsIDX)
                j = arrTitleColumnsIDX(i)
                C_ROWSPAN = ""
                ﾃﾞｰﾀTR2 = ﾃﾞｰﾀTR2 & H項目値.項目値取得(j, "", "LV", 項目配列) & vbCrLf

            Next
            ﾃﾞｰﾀTR2 = ﾃﾞｰﾀTR2 & vbTab & vbTab & vbTab & vbTab & "</tr>" & vbCrLf

        End If

        C_ROWSPAN = ""

        C_ROWSPAN = ""
        If 分割数 > 1 Then
            C_ROWSPAN = " rowspan=""" & 分割数 & """"
        End If

        ' Only indexes 1 to 8 are filled. 文字列変換 substitutes each column-1 token with its column-2
        ' value.
        ReplaceArray(1, 1) = "■{CHILD_TITLE}■"
        ReplaceArray(2, 1) = "■{LIST_TITLES_LSTMODE}■"
        ReplaceArray(3, 1) = "■{CHILD_PRG_NAME}■"
        ReplaceArray(4, 1) = "■{CHILD_PRG_NAME_BIG}■"
        ReplaceArray(5, 1) = "■{LISTS_LSTMODE}■"
        ReplaceArray(6, 1) = "■{LISTS_LSTMODE3}■"
        ReplaceArray(7, 1) = "■{COUNT_1_LINE_TITLE}■"
        ReplaceArray(8, 1) = "■{NOT_FOUND_MOJI}■"

        ReplaceArray(1, 2) = UCase(Cells(cont当テーブル名行, cont当テーブル名列))
        ReplaceArray(2, 2) = タイトルTD
        ReplaceArray(3, 2) = キャメル変換(Cells(cont当テーブルID行, cont当テーブルID列), False)
        ReplaceArray(4, 2) = キャメル変換(Cells(cont当テーブルID行, cont当テーブルID列), True)

        ReplaceArray(5, 2) = ﾃﾞｰﾀtr
        ReplaceArray(6, 2) = ﾃﾞｰﾀTR2
        ' The column count per line is maxI1Line plus the № column; for example, 4 + 1 = 5.
        ReplaceArray(7, 2) = maxI1Line + 1
        ReplaceArray(8, 2) = "該当するデータがありませんでした。"
        変換後data = 文字列変換(変換後data, ReplaceArray)

        ' アクティブシートIDX is reset to the parent sheet passed in, so later cell reads by the caller
        ' use the parent table again.
        H項目値 = Nothing
        アクティブシートIDX = シートIDXMap(現在のシート名)
        子一覧DetailView作成 = 変換後data

    End Function

End Class
