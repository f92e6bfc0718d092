Imports SpringBootAutoCreate.Module2_Consts
Imports SpringBootAutoCreate.Module4_Utils

Public Class テーブル内DbElement達マップ作成
    ''' <summary>
    ''' アクティブシートの項目行から、コード値指定(9列目)が a.b.分類.要素ID の項目を要素ID → (分類WK + 分類ごとの6個) に、
    ''' X.CODE の項目を通常Element項目名達マップ(UpperCamel) に入れる。分類WK はこのテーブルが使う一番深い分類。
    ''' JoinC(子テーブルシート)でも中身は同じ。
    ''' </summary>
    Public Sub テーブル内DbElement達マップ作成(ByRef テーブル内DbElement達マップ As Scripting.Dictionary, ByRef テーブル内通常Element項目名達マップ As Scripting.Dictionary, ByVal JoinC As Boolean)
        ' An item's level name is looked up in 分類達, and the same index picks its prefix from 接頭達,
        ' so 中分類 gives Mid.
        Dim 分類達 = {"大分類", "中分類", "小分類"}
        Dim 接頭達 = {"Lrg", "Mid", "Sml"}
        Dim r, i, 指定, P, 部品
        Dim DbElement達 As Scripting.Dictionary

        r = cont項目開始行
        Do Until Cells(r, cont項目名ID列) = ""
            指定 = Split(Trim(Cells(r, contコード値指定列)), ".")
            If UBound(指定) = 3 Then
                i = Array.IndexOf(分類達, 指定(2))
                ' If the level name is unknown, or the element ID is missing from DbElement達マップ,
                ' the row is logged and skipped, and the loop continues.
                If i < 0 Or Not DbElement達マップ.Exists(指定(3)) Then
                    MsgAndFile("「" & Cells(cont当テーブルID行, cont当テーブルID列) & "」の「" & Cells(r, cont項目名ID列) & "」のコード値指定「" & Cells(r, contコード値指定列) & "」はコード一覧表にありません。", sw, MessageBoxIcon.Error)
                Else
                    ' The first row for an element ID adds 分類WK plus six empty entries for each of
                    ' Lrg, Mid and Sml, 18 in all. Levels this table lacks therefore resolve to
                    ' empty text.
                    If Not テーブル内DbElement達マップ.Exists(指定(3)) Then
                        DbElement達 = New Scripting.Dictionary
                        DbElement達.Add("分類WK", "")
                        For Each P In 接頭達
                            For Each 部品 In {P & "KeyId", LCase(P) & "KeyId", LCase(P) & "KeyIdCol", P & "KeyNm", P & "KeyPk", P & "KeyChk"}
                                DbElement達.Add("■{" & 部品 & "}■", "")
                            Next
                        Next
                        テーブル内DbElement達マップ.Add(指定(3), DbElement達)
                    End If
                    DbElement達 = テーブル内DbElement達マップ(指定(3))
                    ' A later row with the same ID and level overwrites these six values.
                    P = 接頭達(i)
                    DbElement達("■{" & P & "KeyId}■") = キャメル変換(Trim(Cells(r, cont項目名ID列)), True)
                    DbElement達("■{" & LCase(P) & "KeyId}■") = キャメル変換(Trim(Cells(r, cont項目名ID列)), False)
                    DbElement達("■{" & LCase(P) & "KeyIdCol}■") = LCase(Trim(Cells(r, cont項目名ID列)))
                    DbElement達("■{" & P & "KeyNm}■") = Trim(Cells(r, cont項目名日本語列))
                    DbElement達("■{" & P & "KeyPk}■") = Trim(Cells(r, contPK列))
                    DbElement達("■{" & P & "KeyChk}■") = Trim(Cells(r, cont項目チェック内容列))
                    ' IndexOf of the empty starting value is -1, so the first row always sets
                    ' 分類WK, and after that it only rises. Example: 大分類 then 中分類 gives 中分類, and a
                    ' later 大分類 row leaves it at 中分類.
                    If i > Array.IndexOf(分類達, DbElement達("分類WK")) Then DbElement達("分類WK") = 分類達(i)
                End If
            ElseIf UBound(指定) = 1 Then
                ' Only the first row for each UpperCamel name is kept, and its value is the part
                ' after the dot.
                If Not テーブル内通常Element項目名達マップ.Exists(キャメル変換(Trim(Cells(r, cont項目名ID列)), True)) Then
                    テーブル内通常Element項目名達マップ.Add(キャメル変換(Trim(Cells(r, cont項目名ID列)), True), 指定(1))
                End If
            End If
            r = r + 1
        Loop
    End Sub
End Class
