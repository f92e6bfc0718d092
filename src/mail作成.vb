''' <summary>
''' Generates mail template text files for the table described on the current worksheet. メール作成 fills
''' a placeholder table with the table name and with the item fragments that 項目関連作成ForMail builds
''' row by row. It renders hinagata_mail.txt through hinagataグループ名指定のhinagata変換 and writes the
''' result under the admin mail templates folder. The helper passes back two strings ByRef: one for
''' the item rows, and one that leaves out child key columns when the table appears in
''' Join子テーブル達マップ. A second file is rendered from hinagata_mail_Child.txt only when that second
''' string is non-empty, so the helper must run before either render.
''' </summary>
Public Class mail作成


    Public Sub メール作成()
        Dim TEMPLATES_maintbl(100, 2)
        ReDim TEMPLATES_maintbl(100, 2)
        Dim fileName
        Dim DETAILS As Object
        Dim DETAILS_ForParent As Object

        ''---- 通常処理 ----
        Dim メール本文

        ' The output file name starts with the table ID converted by キャメル変換, followed by the
        ' upper-cased, trimmed value of row 1, column 15.
        fileName = キャメル変換(Cells(cont当テーブルID行, cont当テーブルID列), False)
        TEMPLATES_maintbl(1, 1) = "■{TITLE}■" : TEMPLATES_maintbl(1, 2) = Trim(UCase(Cells(cont当テーブル名行, cont当テーブル名列)))
        ' Fills DETAILS and DETAILS_ForParent, which the helper resets to empty strings before
        ' accumulating into them.
        Call 項目関連作成ForMail(DETAILS, DETAILS_ForParent)

        TEMPLATES_maintbl(2, 1) = "■{DETAILS}■" : TEMPLATES_maintbl(2, 2) = DETAILS
        TEMPLATES_maintbl(3, 1) = "■{DETAILS_ForParent}■" : TEMPLATES_maintbl(3, 2) = DETAILS_ForParent
        メール本文 = hinagataグループ名指定のhinagata変換(hinagataResourcesMail, "hinagata_mail.txt", TEMPLATES_maintbl)

        フォルダ指定File出力("\作成先フォルダ\demo-spring-mireno\src\main\resources\templates\mail\members\admin", fileName & UCase(Trim(Cells(1, 15))) & "InsMail.txt", メール本文)
        '---- 個別テーブル ----
        If DETAILS_ForParent <> "" Then
            メール本文 = hinagataグループ名指定のhinagata変換(hinagataResourcesMail, "hinagata_mail_Child.txt", TEMPLATES_maintbl)

            フォルダ指定File出力("\作成先フォルダ\demo-spring-mireno\src\main\resources\templates\mail\members\admin", fileName & UCase(Trim(Cells(1, 15))) & "InsMailForParent.txt", メール本文)
        End If

    End Sub


    Private Sub 項目関連作成ForMail(ByRef DETAILSWK As Object, ByRef DETAILS_ForParentWK As Object)
        Dim TEMPLATES_detailstbl(100, 2)
        Dim i, i3, Join親PK項目FLG, Join親PK
        Dim Join子テーブルFLG

        Join子テーブルFLG = False
        ' The lookup uses the lower-cased table ID. Join親PK is assigned only here, which is why
        ' both key loops below are guarded by Join子テーブルFLG.
        If Join子テーブル達マップ.Exists(LCase(Cells(cont当テーブルID行, cont当テーブルID列))) Then
            Join子テーブルFLG = True
            ' For example, a 子テーブル主キー value of "member_id,seq" gives Join親PK = ("member_id",
            ' "seq").
            Join親PK = Split(Join子テーブル達マップ(LCase(Cells(cont当テーブルID行, cont当テーブルID列)))("子テーブル主キー"), ",")
        End If

        DETAILSWK = "" : DETAILS_ForParentWK = ""

        i = cont項目開始行
        ' Item rows run from cont項目開始行 down to the first row whose item ID cell is blank, so a
        ' blank first row leaves both outputs empty.
        Do While Cells(i, cont項目名ID列) <> ""
            ' Clearing the table on each row keeps an ■{ITEM_NAME_NAME}■ entry set for a coded
            ' item from carrying over into the next plain item.
            ReDim TEMPLATES_detailstbl(100, 2) '引数初期化
            TEMPLATES_detailstbl(1, 1) = "■{ITEM_NAME}■" : TEMPLATES_detailstbl(1, 2) = キャメル変換(Cells(i, cont項目名ID列), False)
            TEMPLATES_detailstbl(2, 1) = "■{ITEM_NAME_KANJI}■" : TEMPLATES_detailstbl(2, 2) = Trim(Cells(i, cont項目名日本語列))

            ' Rows named 登録日時 or 更新日時 add no fragment to either output.
            If Cells(i, cont項目名日本語列) = "登録日時" Or Cells(i, cont項目名日本語列) = "更新日時" Then
            Else
                ' A non-empty code value column selects the 大中小分類 template and adds the item name
                ' plus "Name" as a third placeholder.
                If Cells(i, contコード値指定列) <> "" Then
                    TEMPLATES_detailstbl(3, 1) = "■{ITEM_NAME_NAME}■" : TEMPLATES_detailstbl(3, 2) = キャメル変換(Cells(i, cont項目名ID列), False) & "Name"

                    '---- 通常処理 ---
                    DETAILSWK = 先頭以外に改行付加(DETAILSWK) & hinagataグループ名指定のhinagata変換(hinagataResourcesMail, "hinagata_mail_大中小分類.txt",
                                                              TEMPLATES_detailstbl)
                    If Join子テーブルFLG = True Then
                        Join親PK項目FLG = False
                        For i3 = 0 To UBound(Join親PK)
                            ' The row ID is lower-cased before the comparison, so with keys
                            ' ("member_id", "seq") a row ID of MEMBER_ID matches. That row is left
                            ' out of the parent text but still appears in DETAILSWK.
                            If LCase(Cells(i, cont項目名ID列)) = Join親PK(i3) Then Join親PK項目FLG = True : Exit For
                        Next i3
                        If Join親PK項目FLG = False Then
                            DETAILS_ForParentWK = 先頭以外に改行付加(DETAILS_ForParentWK) & hinagataグループ名指定のhinagata変換(hinagataResourcesMail, "hinagata_mail_大中小分類.txt",
                                                                      TEMPLATES_detailstbl)
                        End If
                    End If
                Else
                    '---- 通常処理 ---
                    DETAILSWK = 先頭以外に改行付加(DETAILSWK) & hinagataグループ名指定のhinagata変換(hinagataResourcesMail, "hinagata_mail_通常項目.txt",
                                                              TEMPLATES_detailstbl)
                    ' Applies the same key exclusion as the coded branch, here with the plain item
                    ' template.
                    If Join子テーブルFLG = True Then
                        Join親PK項目FLG = False
                        For i3 = 0 To UBound(Join親PK)
                            If LCase(Cells(i, cont項目名ID列)) = Join親PK(i3) Then Join親PK項目FLG = True : Exit For
                        Next i3
                        If Join親PK項目FLG = False Then
                            DETAILS_ForParentWK = 先頭以外に改行付加(DETAILS_ForParentWK) & hinagataグループ名指定のhinagata変換(hinagataResourcesMail, "hinagata_mail_通常項目.txt",
                                                                      TEMPLATES_detailstbl)
                        End If
                    End If
                End If
            End If
            i = i + 1
        Loop

    End Sub


End Class
