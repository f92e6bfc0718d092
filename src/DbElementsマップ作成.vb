Imports SpringBootAutoCreate.Module2_Consts
Imports SpringBootAutoCreate.Module4_Utils

Public Class DbElementsマップ作成
    ''' <summary>
    ''' コード一覧表の大分類・中分類・小分類の行から、要素ID → (コードテーブルの値21個 + 保存するController部品30個) を作る。
    ''' 部品は要素側のマーカーだけを埋めておき、テーブル側のマーカーは使う時に埋まる。
    ''' </summary>
    Public Sub DbElementsマップ作成(ByRef DbElement達マップ As Scripting.Dictionary)
        Dim 分類達 = {"大分類", "中分類", "小分類"}
        ' 接頭達 runs parallel to 分類達: index 0, 1 or 2 of a row's classification selects Lrg, Mid or
        ' Sml.
        Dim 接頭達 = {"Lrg", "Mid", "Sml"}
        Dim 部品達 = {"02_01_01_LrgPackageEntity部品", "02_01_02_MidPackageEntity部品", "02_01_03_SmlPackageEntity部品",
            "02_17_02_01_isCheckLrg部品", "02_17_02_02_isCheckLrgMid部品", "02_17_02_03_isCheckLrgMidSml部品",
            "02_17_02_01_JoinC_isCheckLrg部品", "02_17_02_02_JoinC_isCheckLrgMid部品", "02_17_02_03_JoinC_isCheckLrgMidSml部品",
            "02_20_01_LrgObjEmpty部品", "02_20_02_MidObjEmpty部品", "02_20_03_SmlObjEmpty部品",
            "02_26_02_01_isCheckLrg部品", "02_26_02_02_isCheckLrgMid部品", "02_26_02_03_isCheckLrgMidSml部品",
            "02_06_01_GetDbEleAryLrg部品", "02_06_02_GetDbEleAryLrgMid部品", "02_06_03_GetDbEleAryLrgMidSml部品",
            "02_17_03_01_GetDbEleAryLrg部品", "02_17_03_02_GetDbEleAryLrgMid部品", "02_17_03_03_GetDbEleAryLrgMidSml部品",
            "02_17_03_01_JoinC_GetDbEleAryLrg部品", "02_17_03_02_JoinC_GetDbEleAryLrgMid部品", "02_17_03_03_JoinC_GetDbEleAryLrgMidSml部品",
            "02_24_01_GetDbEleAryLrg部品", "02_24_02_GetDbEleAryLrgMid部品", "02_24_03_GetDbEleAryLrgMidSml部品",
            "02_26_03_01_GetDbEleAryLrg部品", "02_26_03_02_GetDbEleAryLrgMid部品", "02_26_03_03_GetDbEleAryLrgMidSml部品"}
        Dim r, i, idx, id, 略名, テーブル, KEY項目, P, p小, 部品
        Dim DbElement達 As Scripting.Dictionary
        ' 要素側 holds marker/value pairs for template conversion, with markers in column 1 and
        ' values in column 2, starting at index 1.
        Dim 要素側(100, 2) As Object

        r = constコード一覧表開始行
        ' Rows are read until the code ID cell is blank. Rows whose classification is none of the
        ' three levels are skipped, because IndexOf returns -1 for them.
        Do Until Trim(CellsOnIDX(コード一覧表IDX, r, constコード一覧表コードID列)) = ""
            i = Array.IndexOf(分類達, Trim(CellsOnIDX(コード一覧表IDX, r, constコード一覧表コード大中小分類列)))
            If i >= 0 Then
                id = Trim(CellsOnIDX(コード一覧表IDX, r, constコード一覧表コードID列))
                略名 = LCase(Trim(CellsOnIDX(コード一覧表IDX, r, constコード一覧表コードテーブル略名列)))
                KEY項目 = Trim(CellsOnIDX(コード一覧表IDX, r, constコード一覧表コードKEY項目ID列))
                idx = コードテーブルシートIDX(略名)
                テーブル = LCase(Trim(CellsOnIDX(idx, cont当テーブルID行, cont当テーブルID列)))
                ' An empty table ID means no matching code table sheet was found. The row is
                ' reported and skipped, and the loop goes on with the next row.
                If テーブル = "" Then
                    MsgAndFile("コード一覧表" & r & "行目「" & id & "」のテーブル略名「" & 略名 & "」のテーブルシートがありません。が、処理は続行します。", sw, MessageBoxIcon.Error)
                Else
                    ' The first row for an ID creates all 21 markers, 7 for each of the 3 levels,
                    ' with empty values. Markers of a level that never appears for that ID
                    ' therefore still exist.
                    If Not DbElement達マップ.Exists(id) Then
                        DbElement達 = New Scripting.Dictionary
                        For Each P In 接頭達
                            p小 = LCase(P)
                            For Each 部品 In {"■{" & P & "Tbl}■", "■{" & p小 & "Tbl}■", "■{" & P & "KeyId}■", "■{" & P & "Name}■", "■{" & p小 & "Name}■", "■{" & p小 & "ItemCol}■", "■{" & P & "TblZokusei}■"}
                                DbElement達.Add(部品, "")
                            Next
                        Next
                        DbElement達マップ.Add(id, DbElement達)
                    End If
                    DbElement達 = DbElement達マップ(id)
                    ' Only the markers of this row's level are filled. A later row with the same
                    ' ID and level overwrites them.
                    P = 接頭達(i)
                    p小 = LCase(P)
                    ' Markers that start with an upper-case prefix get キャメル変換 with True, and
                    ' lower-case ones get False. ItemCol keeps the raw key item ID in lower case.
                    DbElement達("■{" & P & "Tbl}■") = キャメル変換(テーブル, True)
                    DbElement達("■{" & p小 & "Tbl}■") = キャメル変換(テーブル, False)
                    DbElement達("■{" & P & "KeyId}■") = キャメル変換(KEY項目, True)
                    DbElement達("■{" & p小 & "ItemCol}■") = LCase(KEY項目)
                    DbElement達("■{" & P & "Name}■") = キャメル変換(Trim(CellsOnIDX(コード一覧表IDX, r, constコード一覧表コード分類名の項目ID列)), True)
                    DbElement達("■{" & p小 & "Name}■") = キャメル変換(Trim(CellsOnIDX(コード一覧表IDX, r, constコード一覧表コード分類名の項目ID列)), False)
                    ' i is reused here as a row counter on the code table sheet. Its level index
                    ' has already been used to set P.
                    i = cont項目開始行
                    Do Until CellsOnIDX(idx, i, cont項目名ID列) = ""
                        ' If the key item appears more than once, the last match sets TblZokusei.
                        ' If it never appears, the marker stays empty.
                        If LCase(Trim(CellsOnIDX(idx, i, cont項目名ID列))) = LCase(KEY項目) Then DbElement達("■{" & P & "TblZokusei}■") = Trim(CellsOnIDX(idx, i, cont属性列))
                        i = i + 1
                    Loop
                End If
            End If
            r = r + 1
        Loop

        ' 保存する部品：要素側のマーカー（コードテーブル名、名称項目、KEY項目列、コードテーブルのKEY項目）だけ埋める
        For Each id In DbElement達マップ
            ' For Each over a Scripting.Dictionary yields its keys, so id is each element ID and
            ' DbElement達 is its marker map.
            DbElement達 = DbElement達マップ(id)
            ' ReDim clears 要素側 for each ID. Each level copies five markers under their own names
            ' plus KeyId, which gives 3 × 6 = 18 filled pairs.
            ReDim 要素側(100, 2)
            i = 0
            For Each P In 接頭達
                p小 = LCase(P)
                For Each 部品 In {P & "Tbl", p小 & "Tbl", P & "Name", p小 & "Name", p小 & "ItemCol"}
                    i = i + 1
                    要素側(i, 1) = "■{" & 部品 & "}■"
                    要素側(i, 2) = DbElement達("■{" & 部品 & "}■")
                Next
                ' The KeyId value is offered only under the DB-prefixed marker, such as
                ' ■{DBLrgKeyId}■, and not under ■{LrgKeyId}■ itself.
                i = i + 1
                要素側(i, 1) = "■{DB" & P & "KeyId}■"
                要素側(i, 2) = DbElement達("■{" & P & "KeyId}■")
            Next
            ' Each of the 30 part templates is converted with these 18 pairs. The result is stored
            ' in the same dictionary under the part name, next to the 21 markers.
            For Each 部品 In 部品達
                DbElement達(部品) = hinagataグループ名指定のhinagata変換(hinagataController, 部品 & ".txt", 要素側)
            Next
        Next
    End Sub

    ''' <summary>略名(E1)が一致するテーブルシート（コードテーブル）の番号。ないときは 0。</summary>
    Public Shared Function コードテーブルシートIDX(ByVal 略名 As Object) As Integer
        Dim idx
        For idx = 1 To UBound(シート配列達)
            ' Sheets whose names start with ★, ReadMe and コード一覧表 are excluded. Short names are
            ' compared trimmed and case-insensitively, and the first match wins.
            If Left(シート名配列達(idx), 1) <> "★" And シート名配列達(idx) <> "ReadMe" And シート名配列達(idx) <> "コード一覧表" _
                And LCase(Trim(CellsOnIDX(idx, cont当テーブル略名行, cont当テーブル略名列))) = LCase(Trim(略名)) Then
                Return idx
            End If
        Next
        Return 0
    End Function
End Class
