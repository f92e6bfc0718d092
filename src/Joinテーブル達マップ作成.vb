' Parses the join-table definition constant into parent/child table pairs, checks each pair
' against the table-definition sheets, and builds one map per pair holding the keys and the
' child's column lists. The Sub walks the constant one character at a time and, when a pair is
' complete, calls the Function, which reads cells through CellsOnIDX and returns the child's
' details through ByRef arguments plus an error string. Each finished map is stored in both
' caller-supplied dictionaries, keyed by parent name and by child name, so both dictionaries hold
' the same map object. Problems are reported through MsgAndFile and processing continues.
Imports Scripting
Imports NPOI.SS.Formula
Imports System.Security.Cryptography
Imports vb = Microsoft.VisualBasic
Imports SpringBootAutoCreate.Module2_Consts
Imports SpringBootAutoCreate.Module4_Utils

Public Class Joinテーブル達マップ作成

    ''' <summary>
    ''' The expected layout is parent(keys)?child(keys)? repeated. For example, "a(id):b(aid)" gives
    ''' parent "a", parent key "id", child "b" and child key "aid". Which of the four buffers is
    ''' empty decides the current parse state, and all four are cleared after each pair.
    ''' </summary>
    Public Sub Joinテーブル達マップ作成(ByRef Join親テーブル達マップ As Dictionary, ByRef Join子テーブル達マップ As Dictionary)

        Dim idx As Object, 親テーブル As Object, 親テーブル主キー As Object
        Dim 子テーブル As Object, 子テーブル主キー As Object, 子テーブル日本語名 As Object
        Dim 子テーブルALL主キー As Object, 子テーブルALL項目 As Object, 子テーブルALL項目名 As Object
        Dim 子テーブルALLコード値指定 As Object, 子テーブルシート名 As Object, チェック結果 As Object
        Dim JoinMap As Dictionary

        Dim メッセージ As Object

        親テーブル = ""
        親テーブル主キー = ""
        子テーブル = ""
        子テーブル主キー = ""
        チェック結果 = ""

        メッセージ = "「★TOOL用コンスタント★」シートのL列２行目の設定が間違っています。（親子画面を、使わないときは削除してください）" & vbCrLf

        For idx = 1 To Len(C_JOIN_TABLES)
            ' NUL, backspace, tab, line feed, vertical tab, form feed, space and carriage return
            ' are ignored in every state, so the constant can be spread over several lines.
            If Mid(C_JOIN_TABLES, idx, 1) = Chr(&H0) Or Mid(C_JOIN_TABLES, idx, 1) = Chr(&H8) Or Mid(C_JOIN_TABLES, idx, 1) = Chr(&H9) _
          Or Mid(C_JOIN_TABLES, idx, 1) = Chr(&HA) Or Mid(C_JOIN_TABLES, idx, 1) = Chr(&HB) Or Mid(C_JOIN_TABLES, idx, 1) = Chr(&HC) _
          Or Mid(C_JOIN_TABLES, idx, 1) = Chr(&H20) Or Mid(C_JOIN_TABLES, idx, 1) = Chr(&HD) Then

            ElseIf 親テーブル主キー = "" Then
                ' The idx step skips the "(" itself, and the character after it becomes the first
                ' key character.
                If Mid(C_JOIN_TABLES, idx, 1) = "(" Then
                    idx = idx + 1
                    親テーブル主キー = Mid(C_JOIN_TABLES, idx, 1)
                Else
                    親テーブル = 親テーブル & Mid(C_JOIN_TABLES, idx, 1)
                End If

            ElseIf 子テーブル = "" Then
                If Mid(C_JOIN_TABLES, idx, 1) = ")" Then
                    ' Adding 2 skips the ")" and exactly one separator character, whatever it is,
                    ' such as ":". The next character then starts the child table name.
                    idx = idx + 2
                    子テーブル = Mid(C_JOIN_TABLES, idx, 1)
                Else
                    親テーブル主キー = 親テーブル主キー & Mid(C_JOIN_TABLES, idx, 1)
                End If

            ElseIf 子テーブル主キー = "" Then
                If Mid(C_JOIN_TABLES, idx, 1) = "(" Then
                    idx = idx + 1
                    子テーブル主キー = Mid(C_JOIN_TABLES, idx, 1)
                Else
                    子テーブル = 子テーブル & Mid(C_JOIN_TABLES, idx, 1)
                End If

            Else
                If Mid(C_JOIN_TABLES, idx, 1) = ")" Then
                    ' As above, one separator character after the child's ")" is skipped before
                    ' the next pair starts.
                    idx = idx + 2
                    JoinMap = New Dictionary()
                    JoinMap.Add("親テーブル", 親テーブル)
                    JoinMap.Add("親テーブル主キー", 親テーブル主キー)
                    JoinMap.Add("子テーブル", 子テーブル)
                    JoinMap.Add("子テーブル主キー", 子テーブル主キー)

                    ' Duplicates are checked only by parent name, and a repeated parent drops its
                    ' whole pair.
                    If Join親テーブル達マップ.Exists(親テーブル) Then
                        MsgAndFile(メッセージ & "同一親テーブル(" & 親テーブル & ")に子供が複数あるパターンには対応しないので、" &
                              "「親:" & 親テーブル & "子:" & 子テーブル & "」は作成できません。が、処理は続行します。",
                              sw, MessageBoxIcon.Error)
                    Else
                        チェック結果 = Joinテーブル確認(親テーブル, 親テーブル主キー, 子テーブル, 子テーブル主キー,
                                    子テーブル日本語名, 子テーブルALL主キー, 子テーブルALL項目, 子テーブルALL項目名,
                                    子テーブルALLコード値指定, 子テーブルシート名)

                        ' A non-empty result only produces a message. The map is still completed
                        ' and stored below.
                        If チェック結果 <> "" Then
                            MsgAndFile(メッセージ & チェック結果 & "が、処理は続行します。", sw, MessageBoxIcon.Error)
                        End If
                        JoinMap.Add("子テーブル日本語名", 子テーブル日本語名)
                        JoinMap.Add("子テーブルALL主キー", 子テーブルALL主キー)
                        JoinMap.Add("子テーブルALL項目", 子テーブルALL項目)
                        JoinMap.Add("子テーブルALL項目名", 子テーブルALL項目名)
                        JoinMap.Add("子テーブルALLコード値指定", 子テーブルALLコード値指定)
                        JoinMap.Add("子テーブルシート名", 子テーブルシート名)
                        ' The same JoinMap instance goes into both dictionaries, so a change made
                        ' through one is seen through the other.
                        Join親テーブル達マップ.Add(親テーブル, JoinMap)
                        Join子テーブル達マップ.Add(子テーブル, JoinMap)
                    End If

                    親テーブル = ""
                    親テーブル主キー = ""
                    子テーブル = ""
                    子テーブル主キー = ""
                Else
                    子テーブル主キー = 子テーブル主キー & Mid(C_JOIN_TABLES, idx, 1)
                End If
            End If
        Next
        ' Any non-empty buffer here means the constant ended partway through a pair, for example
        ' with no closing ")" on the child keys.
        If 親テーブル <> "" Or 親テーブル主キー <> "" Or 子テーブル <> "" Or 子テーブル主キー <> "" Then
            MsgAndFile("「" & 親テーブル & "(" & 親テーブル主キー & "):" & 子テーブル & "(" & 子テーブル主キー & ")" & "は作成できません。が、処理は続行します。",
                    sw, MessageBoxIcon.Error)
        End If
    End Sub

    ''' <summary>
    ''' Fills the six child outputs, which start empty, and returns newline-separated error text. An
    ''' empty return means every check passed. Key lists are comma-separated, and each key is
    ''' compared to lowercased, trimmed cell values, so the names in the constant must be lowercase
    ''' to match.
    ''' </summary>
    Function Joinテーブル確認(ByRef 親テーブル, ByRef 親テーブル主キー, ByRef 子テーブル, ByRef 子テーブル主キー,
            ByRef 子テーブル日本語名, ByRef 子テーブルALL主キー, ByRef 子テーブルALL項目, ByRef 子テーブルALL項目名,
            ByRef 子テーブルALLコード値指定, ByRef 子テーブルシート名)
        Dim idx, idy As Object, 親テーブルPKArr, 子テーブルPKArr, エラー達, 親, 子, 主キーあり
        子テーブル日本語名 = ""
        子テーブルALL主キー = ""
        子テーブルALL項目 = ""
        子テーブルALL項目名 = ""
        子テーブルALLコード値指定 = ""
        子テーブルシート名 = ""
        親テーブルPKArr = Split(親テーブル主キー, ",")
        子テーブルPKArr = Split(子テーブル主キー, ",")
        エラー達 = ""

        Dim 親存在 As Object = "なし"
        ' Sheets named ReadMe, コード一覧表 or the template, and any sheet whose name starts with ★, are
        ' not treated as table definitions.
        For idx = 1 To UBound(シート配列達)
            If シート名配列達(idx) <> "ReadMe" And シート名配列達(idx) <> "コード一覧表" And シート名配列達(idx) <> "★ひな形★" _
               And シート名配列達(idx) <> "★TOOL用コンスタント★" And Left(シート名配列達(idx), 1) <> "★" Then
                If 親テーブル = Trim(LCase(CellsOnIDX(idx, cont当テーブルID行, cont当テーブルID列))) Then 'テーブル名列
                    親存在 = "あり"
                    ' Forward check: each listed parent key must appear in the item rows with its
                    ' PK cell filled. Rows are read from cont項目開始行 until the item-ID cell is
                    ' empty.
                    For 親 = 0 To UBound(親テーブルPKArr)
                        主キーあり = "なし"
                        idy = cont項目開始行 'PK列
                        Do While CellsOnIDX(idx, idy, cont項目名ID列) <> ""
                            If LCase(Trim(CellsOnIDX(idx, idy, cont項目名ID列))) = 親テーブルPKArr(親) And Trim(CellsOnIDX(idx, idy, contPK列)) <> "" Then
                                主キーあり = "あり"
                                Exit Do
                            End If
                            idy = idy + 1
                        Loop
                        If 主キーあり = "なし" Then
                            エラー達 = エラー達 & "親:" & 親テーブル & "の主キー:" & 親テーブルPKArr(親) & "はPKとして存在しません。" & vbCrLf
                        End If
                    Next
                    ' Reverse check: every PK-marked item of the parent must be in the listed
                    ' keys, so a partial parent key is rejected. The child gets only the forward
                    ' check.
                    idy = cont項目開始行
                    Do While CellsOnIDX(idx, idy, cont項目名ID列) <> ""
                        If Trim(CellsOnIDX(idx, idy, contPK列)) <> "" Then
                            主キーあり = "なし"
                            For 親 = 0 To UBound(親テーブルPKArr)
                                If LCase(Trim(CellsOnIDX(idx, idy, cont項目名ID列))) = 親テーブルPKArr(親) Then
                                    主キーあり = "あり"
                                    Exit For
                                End If
                            Next
                            If 主キーあり = "なし" Then
                                エラー達 = エラー達 & "親:" & 親テーブル & "の主キー:" & CellsOnIDX(idx, idy, cont項目名ID列) & "が指定されていません。" &
                                            "親テーブルの全PKを指定しないと作成できません。" & vbCrLf
                            End If
                        End If
                        idy = idy + 1
                    Loop
                End If
            End If
        Next
        If 親存在 = "なし" Then
            エラー達 = エラー達 & "親:" & 親テーブル & "は存在しません。" & vbCrLf
        End If

        Dim 子存在 As Object = "なし"
        For idx = 1 To UBound(シート配列達)
            If シート名配列達(idx) <> "ReadMe" And シート名配列達(idx) <> "コード一覧表" And シート名配列達(idx) <> "★ひな形★" _
               And シート名配列達(idx) <> "★TOOL用コンスタント★" And Left(シート名配列達(idx), 1) <> "★" Then
                If 子テーブル = Trim(LCase(CellsOnIDX(idx, cont当テーブルID行, cont当テーブルID列))) Then 'テーブル名列
                    子存在 = "あり"
                    子テーブル日本語名 = UCase(CellsOnIDX(idx, cont当テーブル名行, cont当テーブル名列))
                    子テーブルシート名 = シート名配列達(idx)
                    For 子 = 0 To UBound(子テーブルPKArr)
                        主キーあり = "なし"
                        idy = cont項目開始行
                        Do While Trim(CellsOnIDX(idx, idy, cont項目名ID列)) <> ""
                            If LCase(Trim(CellsOnIDX(idx, idy, cont項目名ID列))) = 子テーブルPKArr(子) And Trim(CellsOnIDX(idx, idy, contPK列)) <> "" Then
                                主キーあり = "あり"
                                Exit Do
                            End If
                            idy = idy + 1
                        Loop
                        If 主キーあり = "なし" Then
                            エラー達 = エラー達 & "子:" & 子テーブル & "の主キー:" & 子テーブルPKArr(子) & "はPKとして存在しません。" & vbCrLf
                        End If
                    Next
                    Dim 項目名replaced As Dictionary = New Dictionary
                    idy = cont項目開始行
                    Do While Trim(CellsOnIDX(idx, idy, cont項目名ID列)) <> ""
                        ' Rows for the registration and update timestamps are left out of all
                        ' three column lists.
                        If Trim(CellsOnIDX(idx, idy, cont項目名日本語列)) = "登録日時" Or Trim(CellsOnIDX(idx, idy, cont項目名日本語列)) = "更新日時" Then
                        Else
                            子テーブルALL項目 = 子テーブルALL項目 & LCase(Trim(CellsOnIDX(idx, idy, cont項目名ID列))) & ","
                            子テーブルALL項目名 = 子テーブルALL項目名 & LCase(Trim(CellsOnIDX(idx, idy, cont項目名日本語列))) & ","
                            子テーブルALLコード値指定 = 子テーブルALLコード値指定 & LCase(Trim(CellsOnIDX(idx, idy, contコード値指定列))) & ","
                            ' The PK cell value is used as the key's position in the composite
                            ' key, such as "1" or "2".
                            If Trim(CellsOnIDX(idx, idy, contPK列)) <> "" Then
                                項目名replaced.Add(Trim(CellsOnIDX(idx, idy, contPK列)), LCase(Trim(CellsOnIDX(idx, idy, cont項目名ID列))))
                            End If
                        End If
                        idy = idy + 1
                    Loop
                    ' Builds the child key in PK-number order and stops at the first missing
                    ' number. If a_id has 1 and b_id has 2, the result is "a_id,b_id". If only 1
                    ' and 3 are set, the result is just the key numbered 1. At most nine positions
                    ' are read.
                    For idy = 1 To 9
                        ' Str puts a leading space before positive numbers, so Trim is needed to
                        ' match the trimmed cell text.
                        If 項目名replaced.Exists(Trim(Str(idy))) Then
                            子テーブルALL主キー = 子テーブルALL主キー & 項目名replaced(Trim(Str(idy))) & ","
                        Else
                            Exit For
                        End If
                    Next
                    項目名replaced = Nothing
                    If 子テーブルALL主キー <> "" Then
                        子テーブルALL主キー = Left(子テーブルALL主キー, Len(子テーブルALL主キー) - 1)
                    End If
                    ' Removes the trailing comma from each list. The three lists grow together, so
                    ' one check covers them all.
                    If 子テーブルALL項目 <> "" Then
                        子テーブルALL項目 = Left(子テーブルALL項目, Len(子テーブルALL項目) - 1)
                        子テーブルALLコード値指定 = Left(子テーブルALLコード値指定, Len(子テーブルALLコード値指定) - 1)
                        子テーブルALL項目名 = Left(子テーブルALL項目名, Len(子テーブルALL項目名) - 1)
                    End If
                End If
            End If
        Next
        If 子存在 = "なし" Then
            エラー達 = エラー達 & "子:" & 子テーブル & "は存在しません。" & vbCrLf
        End If
        ' This compares only the number of keys in each list, not their names.
        If UBound(親テーブルPKArr) <> UBound(子テーブルPKArr) Then
            エラー達 = エラー達 & "親:" & 親テーブル & "、子:" & 子テーブル & "を結合する主キーの数が違っています。同じでないと作成できません。" & vbCrLf
        End If
        Joinテーブル確認 = エラー達
    End Function

End Class
