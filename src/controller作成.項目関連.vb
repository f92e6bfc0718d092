' Generates the Java controller pieces for one table by walking the item rows of the sheet read
' through Cells, from cont項目開始行 down to the first row whose item ID cell is empty. Each row fills
' a placeholder array that is passed to hinagataグループ名指定のhinagata変換 with a template file name. The
' rendered text builds up in the ByRef work strings. After the loop, the accumulated argument
' lists are trimmed and fed back as placeholders into summary templates. 親子フラグ swaps in the JoinP
' template variants and adds the child upload-list argument.
Partial Public Class controller作成

    ''' <summary>
    ''' Every result goes back through a ByRef Object. Some parameters are reset to "" at the top
    ''' and rebuilt. Others are only appended to or set conditionally, so they keep whatever the
    ''' caller passed in: KeyItmValuesForMsgWK, KeyItmValuesForUpdMsgWK, keyItmFirstWK,
    ''' A02_37_EleNameWk, A02_40_makePasswordWk and the inslist outputs. updateArgsWK and the
    ''' inslist 4/5/8/9 accumulators are locals that start as Nothing, which VB string concatenation
    ''' treats as empty.
    ''' </summary>
    Private Sub 項目関連作成ForTblController(ByRef sortItemNamesWK As Object, ByRef A02_02_PKeySeqLenWK As Object, ByRef A02_03_AutowiredSeqWK As Object, ByRef A02_12_UploadItemsWK As Object, ByRef A02_13_01_SeqKeyItmWK As Object, ByRef A02_13_getKeyItmSeqWK As Object, ByRef A02_14_00_registerArgsWK As Object, ByRef A02_15_getTblPrgameWK As Object, ByRef A02_15_getTblPrgameInsDoWK As Object, ByRef A02_18_prmCommentKeyItmsWK As Object, ByRef A02_19_ReqPrmKeyItmsWK As Object, ByRef A02_22_updateArgsWK As Object, ByRef OtherCopyPropertiesFromFormWK As Object, ByRef A02_29_ItmsWK As Object, ByRef A02_30_wheresWK As Object, ByRef A02_31_ArgLstsWK As Object, ByRef A02_32_OtherObjNamesCopyToCsvWk As Object, ByRef KeyItmValuesForMsgWK As Object, ByRef KeyItmValuesForUpdMsgWK As Object, ByRef keyItmArgsWK As Object, ByRef keyItmFirstWK As Object, ByRef logForkeyItmArgsWK As Object, ByRef tblRyakushoWK As Object, ByRef A02_36_checkPkForUpdList_doWk As Object, ByRef A02_37_EleNameWk As Object, ByRef A02_39_checkPkForUpd_doWk As Object, ByRef A02_40_makePasswordWk As Object, ByRef inslist_NASHIMOARI1Wk As Object, ByRef inslist_NASHIMOARI2Wk As Object, ByRef A02_41_inslist_NASHIMOARI3Wk As Object, ByRef A02_42_inslist_NASHIMOARI4sWk As Object, ByRef A02_43_inslist_NASHIMOARI5sWk As Object, ByRef A02_44_inslist_NASHIMOARI6Wk As Object, ByRef A02_45_inslist_NASHIMOARI7Wk As Object, ByRef A02_46_inslist_NASHIMOARI8sWk As Object, ByRef A02_47_inslist_NASHIMOARI9sWk As Object, ByRef 親子フラグ As Object)
        ' Upper bound for both dimensions' first index; placeholder arrays run 0..100 by 0..2.
        ' Column 1 holds the ■{...}■ marker and column 2 its replacement, and rows from 1 up are
        ' used.
        Const 排列数 As Integer = 100
        Dim updateArgsWK As Object
        Dim inslist_NASHIMOARI4sWk As Object
        Dim inslist_NASHIMOARI5sWk As Object
        Dim inslist_NASHIMOARI8sWk As Object
        Dim inslist_NASHIMOARI9sWk As Object
        Dim i As Object
        Dim EleName As Object
        Dim registerArgsWK As Object
        Dim A02_14_01_ArgsWK As Object
        Dim A02_14_02_ArgsWK As Object
        Dim A02_14_03_ArgsItmLogWK As Object
        ' Counts rows whose コード値指定 cell splits into exactly four dot-separated parts. The count is
        ' used after the loop to pad A02_29_ItmsWK with that many "null," entries.
        Dim Itmcnt_SEQType以外 As Object
        Dim hinagataTemp = New Object(排列数, 2) {}
        Dim hinagata定数 = New Object(排列数, 2) {}
        sortItemNamesWK = ""
        A02_02_PKeySeqLenWK = ""
        A02_03_AutowiredSeqWK = ""
        A02_12_UploadItemsWK = ""
        A02_13_01_SeqKeyItmWK = ""
        A02_13_getKeyItmSeqWK = ""
        A02_14_00_registerArgsWK = ""
        registerArgsWK = ""
        A02_15_getTblPrgameWK = ""
        A02_15_getTblPrgameInsDoWK = ""
        A02_14_01_ArgsWK = ""
        A02_14_02_ArgsWK = ""
        A02_14_03_ArgsItmLogWK = ""
        A02_18_prmCommentKeyItmsWK = ""
        A02_19_ReqPrmKeyItmsWK = ""
        A02_22_updateArgsWK = ""
        OtherCopyPropertiesFromFormWK = ""
        A02_29_ItmsWK = ""
        Itmcnt_SEQType以外 = 0
        A02_30_wheresWK = ""
        A02_31_ArgLstsWK = ""
        ' The four package directory values are computed once here and reused as the pkDir
        ' placeholders for every image or file row.
        Dim insDo = pkDir作成("ins_do")
        Dim updDo = pkDir作成("upd_do")
        Dim updListDo = pkDir作成("updList_do")
        Dim delDo = pkDir作成("del_do")
        i = cont項目開始行
        While Cells(i, cont項目名ID列) <> ""
            ' Each item contributes ` "name",`. The leading space and the final comma are stripped
            ' after the loop, so two items a and b end as `"a", "b"`.
            sortItemNamesWK &= " """ & キャメル変換(Cells(i, cont項目名ID列), False) & ""","
            ' A fresh array per row keeps the previous row's slots from leaking into this row's
            ' templates. The array left after the last row is reused after the loop, so the
            ' summary templates still see that row's slots 1 to 9.
            hinagataTemp = New Object(排列数, 2) {}
            hinagataTemp(1, 1) = "■{prg_name}■"
            hinagataTemp(1, 2) = キャメル変換(Cells(cont当テーブルID行, cont当テーブルID列), False)
            hinagataTemp(2, 1) = "■{Prg_name}■"
            hinagataTemp(2, 2) = キャメル変換(Cells(cont当テーブルID行, cont当テーブルID列), True)
            hinagataTemp(3, 1) = "■{KeyItm}■"
            hinagataTemp(3, 2) = キャメル変換(Cells(i, cont項目名ID列), True)
            hinagataTemp(4, 1) = "■{keyItm}■"
            hinagataTemp(4, 2) = キャメル変換(Cells(i, cont項目名ID列), False)
            hinagataTemp(5, 1) = "■{KeyItmLen}■"
            hinagataTemp(5, 2) = "20"
            ' A length of 20 is used unless the attribute has a "(" after its first character, for
            ' example VARCHAR(12). In that case the length comes from 属性の桁数算出.
            If InStr(Trim(UCase(Cells(i, cont属性列))), "(") > 1 Then hinagataTemp(5, 2) = 属性の桁数算出(i)
            ' Only the first row whose check content starts with シーケンス gets this block. Once
            ' A02_03_AutowiredSeqWK has been rendered to a non-empty string, later sequence rows
            ' skip it.
            If Cells(i, cont項目チェック内容列) <> "" And A02_03_AutowiredSeqWK = "" And Left(Cells(i, cont項目チェック内容列), 5) = "シーケンス" Then
                A02_02_PKeySeqLenWK = hinagataグループ名指定のhinagata変換(hinagataController, "02_02_PKeySeqLen部品.txt", hinagataTemp)
                A02_03_AutowiredSeqWK = hinagataグループ名指定のhinagata変換(hinagataController, "02_03_AutowiredSeq部品.txt", hinagataTemp)
                If 属性がBIGINT(i) Then
                    A02_13_01_SeqKeyItmWK = hinagataグループ名指定のhinagata変換(hinagataController, "02_13_03_SeqKeyItmLong部品.txt", hinagataTemp)
                Else
                    A02_13_01_SeqKeyItmWK = hinagataグループ名指定のhinagata変換(hinagataController, "02_13_01_SeqKeyItm部品.txt", hinagataTemp)
                End If
                ' Slots 6 to 9 here carry the sequence layout. They are valid only for the
                ' templates rendered inside this block, because slots 6 and 7 are overwritten just
                ' below and slots 8 and 9 later in the row.
                hinagataTemp(6, 1) = "■{keyItmYymmddLen}■"
                hinagataTemp(7, 1) = "■{KeyItmStartMojiSu}■"
                hinagataTemp(8, 1) = "■{KeyItmstartMoji}■"
                hinagataTemp(9, 1) = "■{KeyItmlastNum}■"
                ' Slot 9 is the key length minus the prefix width, and that prefix width equals
                ' slot 7. For "シーケンス(A+yymmdd+数字)" with the default length 20, the values are 6,
                ' 7, あり and 20 − 7 = 13.
                If Cells(i, cont項目チェック内容列) = "シーケンス(A+yymmdd+数字)" Then
                    hinagataTemp(6, 2) = "6"
                    hinagataTemp(7, 2) = "7"
                    hinagataTemp(8, 2) = "あり"
                    hinagataTemp(9, 2) = CInt(hinagataTemp(5, 2)) - 7
                ElseIf Cells(i, cont項目チェック内容列) = "シーケンス(A+yyyymmdd+数字)" Then
                    hinagataTemp(6, 2) = "8"
                    hinagataTemp(7, 2) = "9"
                    hinagataTemp(8, 2) = "あり"
                    hinagataTemp(9, 2) = CInt(hinagataTemp(5, 2)) - 9
                ElseIf Cells(i, cont項目チェック内容列) = "シーケンス(yyyymmdd+数字)" Then
                    hinagataTemp(6, 2) = "8"
                    hinagataTemp(7, 2) = "8"
                    hinagataTemp(8, 2) = "なし"
                    hinagataTemp(9, 2) = CInt(hinagataTemp(5, 2)) - 8
                ElseIf Cells(i, cont項目チェック内容列) = "シーケンス(yymmdd+数字)" Then
                    hinagataTemp(6, 2) = "6"
                    hinagataTemp(7, 2) = "6"
                    hinagataTemp(8, 2) = "なし"
                    hinagataTemp(9, 2) = CInt(hinagataTemp(5, 2)) - 6
                ElseIf Cells(i, cont項目チェック内容列) = "シーケンス(A+数字)" Then
                    hinagataTemp(6, 2) = "0"
                    hinagataTemp(7, 2) = "1"
                    hinagataTemp(8, 2) = "あり"
                    hinagataTemp(9, 2) = CInt(hinagataTemp(5, 2)) - 1
                ElseIf Cells(i, cont項目チェック内容列) = "シーケンス(テーブル内SEQ数字)" Then
                    hinagataTemp(6, 2) = "0"
                    hinagataTemp(7, 2) = "0"
                    hinagataTemp(8, 2) = "なし"
                    hinagataTemp(9, 2) = CInt(hinagataTemp(5, 2)) - 0
                End If
                ' The sequence-fetch template is chosen by two flags, join mode (JoinP variants)
                ' and BIGINT (Long variants), giving four possible files.
                If 親子フラグ = True Then
                    If 属性がBIGINT(i) Then
                        A02_13_getKeyItmSeqWK = hinagataグループ名指定のhinagata変換(hinagataController, "02_13_04_JoinP_getKeyItmSeqLong部品.txt", hinagataTemp)
                    Else
                        A02_13_getKeyItmSeqWK = hinagataグループ名指定のhinagata変換(hinagataController, "02_13_02_JoinP_getKeyItmSeq部品.txt", hinagataTemp)
                    End If
                Else
                    If 属性がBIGINT(i) Then
                        A02_13_getKeyItmSeqWK = hinagataグループ名指定のhinagata変換(hinagataController, "02_13_04_getKeyItmSeqLong部品.txt", hinagataTemp)
                    Else
                        A02_13_getKeyItmSeqWK = hinagataグループ名指定のhinagata変換(hinagataController, "02_13_02_getKeyItmSeq部品.txt", hinagataTemp)
                    End If
                End If
            End If
            ' From here on, slots 6 and 7 always hold the item name in both forms for every row,
            ' whether or not the sequence block ran.
            hinagataTemp(6, 1) = "■{Item_name}■"
            hinagataTemp(6, 2) = キャメル変換(Cells(i, cont項目名ID列), True)
            hinagataTemp(7, 1) = "■{item_name}■"
            hinagataTemp(7, 2) = キャメル変換(Cells(i, cont項目名ID列), False)
            ' Non-key rows that are neither 登録日時 nor 更新日時 land here. Key rows are handled in the
            ' ElseIf below. Non-key timestamp rows skip both branches.
            If Trim(Cells(i, contPK列)) = "" And Cells(i, cont項目名日本語列) <> "登録日時" _
            And Cells(i, cont項目名日本語列) <> "更新日時" Then
                ' Rows whose check content starts with 画像 or ファイル get the image/file upload piece.
                ' All other rows get the plain upload piece.
                If Left(Cells(i, cont項目チェック内容列), Len("画像")) = "画像" Or Left(Cells(i, cont項目チェック内容列), Len("ファイル")) = "ファイル" Then
                    A02_12_UploadItemsWK = 先頭以外に改行付加(A02_12_UploadItemsWK) & hinagataグループ名指定のhinagata変換(hinagataController, "02_12_02_UploadItemImageFile部品.txt", hinagataTemp)
                Else
                    A02_12_UploadItemsWK = 先頭以外に改行付加(A02_12_UploadItemsWK) & hinagataグループ名指定のhinagata変換(hinagataController, "02_12_01_UploadItem部品.txt", hinagataTemp)
                End If
                ' Non-key items go into registerArgsWK through a template and into updateArgsWK
                ' through a literal. Each literal begins with a space and ends with a comma, which
                ' the post-loop trimming relies on.
                If 属性がBIGINT(i) Then
                    If 親子フラグ = True Then
                        registerArgsWK &= hinagataグループ名指定のhinagata変換(hinagataController, "02_14_04_JoinP_Args部品.txt", hinagataTemp)
                        updateArgsWK &= 文字列変換(" ■{prg_name}■JoinPForm.get■{Item_name}■(),", hinagataTemp)
                    Else
                        registerArgsWK &= hinagataグループ名指定のhinagata変換(hinagataController, "02_14_04_Args部品.txt", hinagataTemp)
                        updateArgsWK &= 文字列変換(" ■{prg_name}■Form.get■{Item_name}■(),", hinagataTemp)
                    End If
                Else
                    If 親子フラグ = True Then
                        registerArgsWK &= hinagataグループ名指定のhinagata変換(hinagataController, "02_14_02_JoinP_Args部品.txt", hinagataTemp)
                        updateArgsWK &= 文字列変換(" ■{prg_name}■JoinPForm.get■{Item_name}■(),", hinagataTemp)
                    Else
                        registerArgsWK &= hinagataグループ名指定のhinagata変換(hinagataController, "02_14_02_Args部品.txt", hinagataTemp)
                        updateArgsWK &= 文字列変換(" ■{prg_name}■Form.get■{Item_name}■(),", hinagataTemp)
                    End If
                End If
                ' A 自動作成パスワード row adds its password-generation piece to A02_40_makePasswordWk.
                ' With several such rows, the pieces are appended one after another.
                If Cells(i, cont項目チェック内容列) = "自動作成パスワード" Then
                    A02_40_makePasswordWk = 先頭以外に改行付加(A02_40_makePasswordWk) & hinagataグループ名指定のhinagata変換(hinagataController, "02_40_makePassword部品.txt", hinagataTemp)
                End If
                ' Any image or file row switches on the inslist fragments. Fragments 1 and 2 are
                ' fixed strings. Fragments 3, 6 and 7 are overwritten by each such row, so the
                ' last row wins. Fragments 4, 5, 8 and 9 are appended for every such row.
                If Left(Cells(i, cont項目チェック内容列), Len("画像")) = "画像" Or Left(Cells(i, cont項目チェック内容列), Len("ファイル")) = "ファイル" Then
                    inslist_NASHIMOARI1Wk = vbTab & vbTab & "List<String> inslist = new ArrayList<String>();"
                    inslist_NASHIMOARI2Wk = ", inslist"
                    A02_41_inslist_NASHIMOARI3Wk = hinagataグループ名指定のhinagata変換(hinagataController, "02_41_inslist_NASHIMOARI3部品.txt", hinagataTemp)
                    A02_44_inslist_NASHIMOARI6Wk = hinagataグループ名指定のhinagata変換(hinagataController, "02_44_inslist_NASHIMOARI6部品.txt", hinagataTemp)
                    A02_45_inslist_NASHIMOARI7Wk = hinagataグループ名指定のhinagata変換(hinagataController, "02_45_inslist_NASHIMOARI7部品.txt", hinagataTemp)
                    ' A separate array holds the table and item names plus the four package
                    ' directories. This keeps the per-row hinagataTemp slots from mixing into
                    ' these templates.
                    hinagata定数 = New Object(排列数, 2) {}
                    hinagata定数(1, 1) = "■{prg_name}■"
                    hinagata定数(1, 2) = キャメル変換(Cells(cont当テーブルID行, cont当テーブルID列), False)
                    hinagata定数(2, 1) = "■{Prg_name}■"
                    hinagata定数(2, 2) = キャメル変換(Cells(cont当テーブルID行, cont当テーブルID列), True)
                    hinagata定数(3, 1) = "■{Item_name}■"
                    hinagata定数(3, 2) = キャメル変換(Cells(i, cont項目名ID列), True)
                    hinagata定数(4, 1) = "■{item_name}■"
                    hinagata定数(4, 2) = キャメル変換(Cells(i, cont項目名ID列), False)
                    hinagata定数(5, 1) = "■{pkDirIns_do}■"
                    hinagata定数(5, 2) = insDo
                    hinagata定数(6, 1) = "■{pkDirUpd_do}■"
                    hinagata定数(6, 2) = updDo
                    hinagata定数(7, 1) = "■{pkDirUpdList_do}■"
                    hinagata定数(7, 2) = updListDo
                    hinagata定数(8, 1) = "■{pkDirDel_do}■"
                    hinagata定数(8, 2) = delDo
                    inslist_NASHIMOARI4sWk = 先頭以外に改行付加(inslist_NASHIMOARI4sWk) & hinagataグループ名指定のhinagata変換(hinagataController, "02_42_01_inslist_NASHIMOARI4部品.txt", hinagata定数)
                    inslist_NASHIMOARI5sWk = 先頭以外に改行付加(inslist_NASHIMOARI5sWk) & hinagataグループ名指定のhinagata変換(hinagataController, "02_43_01_inslist_NASHIMOARI5部品.txt", hinagata定数)
                    inslist_NASHIMOARI8sWk = 先頭以外に改行付加(inslist_NASHIMOARI8sWk) & hinagataグループ名指定のhinagata変換(hinagataController, "02_46_01_inslist_NASHIMOARI8部品.txt", hinagata定数)
                    inslist_NASHIMOARI9sWk = 先頭以外に改行付加(inslist_NASHIMOARI9sWk) & hinagataグループ名指定のhinagata変換(hinagataController, "02_47_01_inslist_NASHIMOARI9部品.txt", hinagata定数)
                End If
            ElseIf Trim(Cells(i, contPK列)) <> "" Then
                ' Key rows with a シーケンス check content use the ArgsKeyItm template for all three
                ' lists. The registerArgsWK addition gets an extra leading space here, unlike the
                ' non-key branch above.
                If Cells(i, cont項目チェック内容列) <> "" And Len(Cells(i, cont項目チェック内容列)) >= 5 And Left(Cells(i, cont項目チェック内容列), 5) = "シーケンス" Then
                    If 属性がBIGINT(i) Then
                        If 親子フラグ = True Then
                            registerArgsWK = registerArgsWK & " " & hinagataグループ名指定のhinagata変換(hinagataController, "02_14_05_JoinP_ArgsKeyItm部品.txt", hinagataTemp)
                            A02_14_01_ArgsWK &= hinagataグループ名指定のhinagata変換(hinagataController, "02_14_05_JoinP_ArgsKeyItm部品.txt", hinagataTemp)
                            A02_14_02_ArgsWK &= hinagataグループ名指定のhinagata変換(hinagataController, "02_14_05_JoinP_ArgsKeyItm部品.txt", hinagataTemp)
                        Else
                            registerArgsWK = registerArgsWK & " " & hinagataグループ名指定のhinagata変換(hinagataController, "02_14_05_ArgsKeyItm部品.txt", hinagataTemp)
                            A02_14_01_ArgsWK &= hinagataグループ名指定のhinagata変換(hinagataController, "02_14_05_ArgsKeyItm部品.txt", hinagataTemp)
                            A02_14_02_ArgsWK &= hinagataグループ名指定のhinagata変換(hinagataController, "02_14_05_ArgsKeyItm部品.txt", hinagataTemp)
                        End If
                    Else
                        If 親子フラグ = True Then
                            registerArgsWK = registerArgsWK & " " & hinagataグループ名指定のhinagata変換(hinagataController, "02_14_01_JoinP_ArgsKeyItm部品.txt", hinagataTemp)
                            A02_14_01_ArgsWK &= hinagataグループ名指定のhinagata変換(hinagataController, "02_14_01_JoinP_ArgsKeyItm部品.txt", hinagataTemp)
                            A02_14_02_ArgsWK &= hinagataグループ名指定のhinagata変換(hinagataController, "02_14_01_JoinP_ArgsKeyItm部品.txt", hinagataTemp)
                        Else
                            registerArgsWK = registerArgsWK & " " & hinagataグループ名指定のhinagata変換(hinagataController, "02_14_01_ArgsKeyItm部品.txt", hinagataTemp)
                            A02_14_01_ArgsWK &= hinagataグループ名指定のhinagata変換(hinagataController, "02_14_01_ArgsKeyItm部品.txt", hinagataTemp)
                            A02_14_02_ArgsWK &= hinagataグループ名指定のhinagata変換(hinagataController, "02_14_01_ArgsKeyItm部品.txt", hinagataTemp)
                        End If
                    End If
                Else
                    ' Key rows without a sequence are also upload items. In this branch
                    ' A02_14_01_ArgsWK uses the ArgsKeyItm template, while registerArgsWK and
                    ' A02_14_02_ArgsWK use the Args template.
                    A02_12_UploadItemsWK = 先頭以外に改行付加(A02_12_UploadItemsWK) & hinagataグループ名指定のhinagata変換(hinagataController, "02_12_01_UploadItem部品.txt", hinagataTemp)
                    If 属性がBIGINT(i) Then
                        If 親子フラグ = True Then
                            registerArgsWK = registerArgsWK & " " & hinagataグループ名指定のhinagata変換(hinagataController, "02_14_04_JoinP_Args部品.txt", hinagataTemp)
                            A02_14_01_ArgsWK &= hinagataグループ名指定のhinagata変換(hinagataController, "02_14_05_JoinP_ArgsKeyItm部品.txt", hinagataTemp)
                            A02_14_02_ArgsWK &= hinagataグループ名指定のhinagata変換(hinagataController, "02_14_04_JoinP_Args部品.txt", hinagataTemp)
                        Else
                            registerArgsWK = registerArgsWK & " " & hinagataグループ名指定のhinagata変換(hinagataController, "02_14_04_Args部品.txt", hinagataTemp)
                            A02_14_01_ArgsWK &= hinagataグループ名指定のhinagata変換(hinagataController, "02_14_05_ArgsKeyItm部品.txt", hinagataTemp)
                            A02_14_02_ArgsWK &= hinagataグループ名指定のhinagata変換(hinagataController, "02_14_04_Args部品.txt", hinagataTemp)
                        End If
                    Else
                        If 親子フラグ = True Then
                            registerArgsWK = registerArgsWK & " " & hinagataグループ名指定のhinagata変換(hinagataController, "02_14_02_JoinP_Args部品.txt", hinagataTemp)
                            A02_14_01_ArgsWK &= hinagataグループ名指定のhinagata変換(hinagataController, "02_14_01_JoinP_ArgsKeyItm部品.txt", hinagataTemp)
                            A02_14_02_ArgsWK &= hinagataグループ名指定のhinagata変換(hinagataController, "02_14_02_JoinP_Args部品.txt", hinagataTemp)
                        Else
                            registerArgsWK = registerArgsWK & " " & hinagataグループ名指定のhinagata変換(hinagataController, "02_14_02_Args部品.txt", hinagataTemp)
                            A02_14_01_ArgsWK &= hinagataグループ名指定のhinagata変換(hinagataController, "02_14_01_ArgsKeyItm部品.txt", hinagataTemp)
                            A02_14_02_ArgsWK &= hinagataグループ名指定のhinagata変換(hinagataController, "02_14_02_Args部品.txt", hinagataTemp)
                        End If
                    End If
                End If
                ' Every key row also goes into updateArgsWK. The form getter prefix depends only
                ' on 親子フラグ; both BIGINT branches emit the same text.
                If 親子フラグ = True Then
                    If 属性がBIGINT(i) Then
                        updateArgsWK &= 文字列変換(" ■{prg_name}■JoinPForm.get■{Item_name}■(),", hinagataTemp)
                    Else
                        updateArgsWK &= 文字列変換(" ■{prg_name}■JoinPForm.get■{Item_name}■(),", hinagataTemp)
                    End If
                Else
                    If 属性がBIGINT(i) Then
                        updateArgsWK &= 文字列変換(" ■{prg_name}■Form.get■{Item_name}■(),", hinagataTemp)
                    Else
                        updateArgsWK &= 文字列変換(" ■{prg_name}■Form.get■{Item_name}■(),", hinagataTemp)
                    End If
                End If
                ' Per-key log arguments go into A02_14_03_ArgsItmLogWK. This list is trimmed after
                ' the loop together with the two key-argument lists.
                If 親子フラグ = True Then
                    A02_14_03_ArgsItmLogWK &= hinagataグループ名指定のhinagata変換(hinagataController, "02_14_03_JoinP_ArgsItmLog部品.txt", hinagataTemp)
                Else
                    A02_14_03_ArgsItmLogWK &= hinagataグループ名指定のhinagata変換(hinagataController, "02_14_03_ArgsItmLog部品.txt", hinagataTemp)
                End If
                A02_18_prmCommentKeyItmsWK = 先頭以外に改行付加(A02_18_prmCommentKeyItmsWK) & hinagataグループ名指定のhinagata変換(hinagataController, "02_18_01_prmCommentKeyItm部品.txt", hinagataTemp)
                ' Slot 8 is reused for the Java key type just before the ReqPrmKeyItm template
                ' needs it. It is overwritten again by ■{tblRyakusho}■ further down the row.
                hinagataTemp(8, 1) = "■{StringOrLong}■"
                If 属性がBIGINT(i) Then
                    hinagataTemp(8, 2) = "Long"
                Else
                    hinagataTemp(8, 2) = "String"
                End If
                A02_19_ReqPrmKeyItmsWK = 先頭以外に改行付加(A02_19_ReqPrmKeyItmsWK) & hinagataグループ名指定のhinagata変換(hinagataController, "02_19_01_ReqPrmKeyItm部品.txt", hinagataTemp)
                ' keyItmFirstWK is set only while it is still empty, so the first key row wins as
                ' long as the caller passes it in empty.
                If keyItmFirstWK = "" Then keyItmFirstWK = 文字列変換("■{item_name}■", hinagataTemp)
                ' Each key adds `"『x』=" + x + "," + ` to the message text. The trailing ` + "," +
                ' ` is 9 characters long, and that is what the post-loop trim of 9 removes.
                KeyItmValuesForMsgWK &= 文字列変換("""『■{item_name}■』="" + ■{item_name}■ + "","" + ", hinagataTemp)
                If 親子フラグ = True Then
                    KeyItmValuesForUpdMsgWK &= 文字列変換("""『■{item_name}■』="" + ■{prg_name}■JoinPForm.get■{Item_name}■() + "","" + ", hinagataTemp)
                Else
                    KeyItmValuesForUpdMsgWK &= 文字列変換("""『■{item_name}■』="" + ■{prg_name}■Form.get■{Item_name}■() + "","" + ", hinagataTemp)
                End If
            End If
            ' Timestamp rows contribute a literal null placeholder to the item list. Every other
            ' row renders the Long or non-Long item template.
            If Cells(i, cont項目名日本語列) <> "登録日時" And Cells(i, cont項目名日本語列) <> "更新日時" Then
                If 属性がBIGINT(i) Then
                    A02_29_ItmsWK = 先頭以外に改行付加(A02_29_ItmsWK) & hinagataグループ名指定のhinagata変換(hinagataController, "02_29_01_Itm部品.txt", hinagataTemp)
                Else
                    A02_29_ItmsWK = 先頭以外に改行付加(A02_29_ItmsWK) & hinagataグループ名指定のhinagata変換(hinagataController, "02_29_Itm部品.txt", hinagataTemp)
                End If
            Else
                A02_29_ItmsWK = 先頭以外に改行付加(A02_29_ItmsWK) & vbTab & vbTab & vbTab & vbTab & vbTab & "null,"
            End If
            ' Example: a value of "a.b.c.d" splits into four parts, so UBound is 3 and the row is
            ' counted. "a.b" is not counted.
            If Cells(i, contコード値指定列) <> "" Then
                If UBound(Split(Cells(i, contコード値指定列), ".")) = 3 Then
                    Itmcnt_SEQType以外 += 1
                End If
            End If
            ' Slots 8 and 9 now hold the table short name and the comparison operator for the
            ' search templates below.
            hinagataTemp(8, 1) = "■{tblRyakusho}■"
            hinagataTemp(8, 2) = Trim(LCase(Cells(cont当テーブル略名行, cont当テーブル略名列)))
            hinagataTemp(9, 1) = "■{EquOrLike}■"
            hinagataTemp(9, 2) = ""
            ' 完全一致 gives "=", and 前方一致 gives "like". FromTo leaves the operator empty and uses its
            ' own range templates. Any other value adds no search clause.
            If Cells(i, cont検索項目一致条件) = "完全一致" Then
                hinagataTemp(9, 2) = "="
                ' Checkbox searches have their own clause and argument templates. Other exact
                ' matches pick the Long argument template when the attribute starts with BIGINT.
                If Left(Cells(i, cont項目チェック内容列), Len("検索チェックボックス")) = "検索チェックボックス" Then
                    A02_30_wheresWK = 先頭以外に改行付加(A02_30_wheresWK) & hinagataグループ名指定のhinagata変換(hinagataController, "02_30_04_whereItm検索チェックボックス部品.txt", hinagataTemp)
                    A02_31_ArgLstsWK = 先頭以外に改行付加(A02_31_ArgLstsWK) & hinagataグループ名指定のhinagata変換(hinagataController, "02_31_04_ArgLstForWhere検索チェックボックス部品.txt", hinagataTemp)
                Else
                    A02_30_wheresWK = 先頭以外に改行付加(A02_30_wheresWK) & hinagataグループ名指定のhinagata変換(hinagataController, "02_30_01_whereItm部品.txt", hinagataTemp)
                    If Left(Trim(UCase(Cells(i, cont属性列))), 6) = "BIGINT" Then
                        A02_31_ArgLstsWK = 先頭以外に改行付加(A02_31_ArgLstsWK) & hinagataグループ名指定のhinagata変換(hinagataController, "02_31_05_ArgLstForWhere検索Long部品.txt", hinagataTemp)
                    Else
                        A02_31_ArgLstsWK = 先頭以外に改行付加(A02_31_ArgLstsWK) & hinagataグループ名指定のhinagata変換(hinagataController, "02_31_01_ArgLstForWhere部品.txt", hinagataTemp)
                    End If
                End If
            ElseIf Cells(i, cont検索項目一致条件) = "前方一致" Then
                hinagataTemp(9, 2) = "like"
                A02_30_wheresWK = 先頭以外に改行付加(A02_30_wheresWK) & hinagataグループ名指定のhinagata変換(hinagataController, "02_30_01_whereItm部品.txt", hinagataTemp)
                A02_31_ArgLstsWK = 先頭以外に改行付加(A02_31_ArgLstsWK) & hinagataグループ名指定のhinagata変換(hinagataController, "02_31_01_ArgLstForWhereLike部品.txt", hinagataTemp)
            ElseIf Cells(i, cont検索項目一致条件) = "FromTo" Then
                ' For FromTo, タイムスタンプ items use the date-range templates, and all other items use
                ' the generic range templates.
                If Cells(i, cont項目チェック内容列) = "タイムスタンプ" Then
                    A02_30_wheresWK = 先頭以外に改行付加(A02_30_wheresWK) & hinagataグループ名指定のhinagata変換(hinagataController, "02_30_02_whereEditDateFromTo部品.txt", hinagataTemp)
                    A02_31_ArgLstsWK = 先頭以外に改行付加(A02_31_ArgLstsWK) & hinagataグループ名指定のhinagata変換(hinagataController, "02_31_02_ArgLstDateFromToForWhere部品.txt", hinagataTemp)
                Else
                    A02_30_wheresWK = 先頭以外に改行付加(A02_30_wheresWK) & hinagataグループ名指定のhinagata変換(hinagataController, "02_30_03_whereFromToItm部品.txt", hinagataTemp)
                    A02_31_ArgLstsWK = 先頭以外に改行付加(A02_31_ArgLstsWK) & hinagataグループ名指定のhinagata変換(hinagataController, "02_31_03_ArgLstForWhereFromTo部品.txt", hinagataTemp)
                End If
            End If
            i = i + 1
        End While
        ' The last character of the accumulated upload items is dropped, but only when there is
        ' more than one character.
        If Len(A02_12_UploadItemsWK) > 1 Then
            A02_12_UploadItemsWK = Left(A02_12_UploadItemsWK, Len(A02_12_UploadItemsWK) - 1) & ""
        End If
        ' In join mode, the child table's UploadList name is appended instead of trimming the last
        ' character. Either way, Mid(…, 2) below then drops the leading space.
        If 親子フラグ = True Then
            registerArgsWK = registerArgsWK & " " & キャメル変換(Public_Joinテーブルマップ("子テーブル"), False) & "UploadList"
        Else
            If Len(registerArgsWK) > 1 Then
                registerArgsWK = Left(registerArgsWK, Len(registerArgsWK) - 1) & ""
            End If
        End If
        ' Mid from position 2 removes the first character. With two non-key, non-join items A and
        ' B, the string goes from " ● A, ● B," to "● A, ● B", where ● is the rendered prefix.
        registerArgsWK = Mid(registerArgsWK, 2)
        hinagataTemp(10, 1) = "■{registerArgs}■"
        hinagataTemp(10, 2) = registerArgsWK
        If 親子フラグ = True Then
            A02_14_00_registerArgsWK = hinagataグループ名指定のhinagata変換(hinagataController, "02_14_00_JoinP_registerArgs部品.txt", hinagataTemp)
        Else
            A02_14_00_registerArgsWK = hinagataグループ名指定のhinagata変換(hinagataController, "02_14_00_registerArgs部品.txt", hinagataTemp)
        End If
        ' All three key lists are trimmed at both ends, but only A02_14_01_ArgsWK's length is
        ' checked. With no key rows they stay as they are.
        If Len(A02_14_01_ArgsWK) > 1 Then
            A02_14_01_ArgsWK = Left(A02_14_01_ArgsWK, Len(A02_14_01_ArgsWK) - 1) & ""
            A02_14_01_ArgsWK = Mid(A02_14_01_ArgsWK, 2)
            A02_14_02_ArgsWK = Left(A02_14_02_ArgsWK, Len(A02_14_02_ArgsWK) - 1) & ""
            A02_14_02_ArgsWK = Mid(A02_14_02_ArgsWK, 2)
            A02_14_03_ArgsItmLogWK = Left(A02_14_03_ArgsItmLogWK, Len(A02_14_03_ArgsItmLogWK) - 1) & ""
            A02_14_03_ArgsItmLogWK = Mid(A02_14_03_ArgsItmLogWK, 2)
        End If
        ' For the InsDo template, ■{keyItmArgs}■ carries the A02_14_02 variant.
        hinagataTemp(11, 1) = "■{keyItmArgs}■"
        hinagataTemp(11, 2) = A02_14_02_ArgsWK
        hinagataTemp(12, 1) = "■{logForkeyItmArgs}■"
        hinagataTemp(12, 2) = A02_14_03_ArgsItmLogWK
        If 親子フラグ = True Then
            A02_15_getTblPrgameInsDoWK = hinagataグループ名指定のhinagata変換(hinagataController, "02_15_JoinP_getTblPrgameInsDo部品.txt", hinagataTemp)
        Else
            A02_15_getTblPrgameInsDoWK = hinagataグループ名指定のhinagata変換(hinagataController, "02_15_getTblPrgameInsDo部品.txt", hinagataTemp)
        End If
        ' This strips the final 9-character ` + "," + `. One key x leaves `"『x』=" + x`. If the
        ' text is 9 characters or shorter, it is left unchanged.
        If Len(KeyItmValuesForMsgWK) > 9 Then
            KeyItmValuesForMsgWK = Left(KeyItmValuesForMsgWK, Len(KeyItmValuesForMsgWK) - 9) & ""
        End If
        ' The slot is overwritten with the A02_14_01 variant for getTblPrgame and every later
        ' template. Slot 13 holds the key message text here and is then replaced by
        ' ■{updateArgs}■.
        hinagataTemp(11, 1) = "■{keyItmArgs}■"
        hinagataTemp(11, 2) = A02_14_01_ArgsWK
        hinagataTemp(13, 1) = "■{KeyItmValuesForMsg}■"
        hinagataTemp(13, 2) = KeyItmValuesForMsgWK
        A02_15_getTblPrgameWK = hinagataグループ名指定のhinagata変換(hinagataController, "02_15_getTblPrgame部品.txt", hinagataTemp)
        ' Same trimming pattern as registerArgsWK. Join mode appends the child's JoinUploadList,
        ' otherwise the final comma of the last getter literal is removed, and then the leading
        ' space is dropped.
        If 親子フラグ = True Then
            updateArgsWK = updateArgsWK & " " & キャメル変換(Public_Joinテーブルマップ("子テーブル"), False) & "JoinUploadList"
        Else
            If Len(updateArgsWK) > 1 Then
                updateArgsWK = Left(updateArgsWK, Len(updateArgsWK) - 1) & ""
            End If
        End If
        updateArgsWK = Mid(updateArgsWK, 2)
        hinagataTemp(13, 1) = "■{updateArgs}■"
        hinagataTemp(13, 2) = updateArgsWK
        If 親子フラグ = True Then
            A02_22_updateArgsWK = 先頭以外に改行付加(A02_22_updateArgsWK) & hinagataグループ名指定のhinagata変換(hinagataController, "02_22_JoinP_updateArgs部品.txt", hinagataTemp)
        Else
            A02_22_updateArgsWK = 先頭以外に改行付加(A02_22_updateArgsWK) & hinagataグループ名指定のhinagata変換(hinagataController, "02_22_updateArgs部品.txt", hinagataTemp)
        End If
        ' With two counted rows, one line holding five tabs and "null,null," is added after the
        ' per-row entries.
        If Itmcnt_SEQType以外 > 0 Then
            A02_29_ItmsWK = 先頭以外に改行付加(A02_29_ItmsWK) & vbTab & vbTab & vbTab & vbTab & vbTab
            For i = 1 To Itmcnt_SEQType以外 Step 1
                A02_29_ItmsWK &= "null,"
            Next i
        End If
        ' Join mode adds one more tabbed "null," entry before the final character is trimmed.
        If 親子フラグ = True Then
            A02_29_ItmsWK = 先頭以外に改行付加(A02_29_ItmsWK) & vbTab & vbTab & vbTab & vbTab & vbTab & "null,"
        End If
        ' Only the very last character is removed, so when the list ends with "null," only that
        ' final comma goes.
        If Len(A02_29_ItmsWK) > 1 Then A02_29_ItmsWK = Left(A02_29_ItmsWK, Len(A02_29_ItmsWK) - 1) & ""
        ' This turns ` "a", "b",` into `"a", "b"` by dropping the trailing comma and then the
        ' leading space.
        If Len(sortItemNamesWK) > 1 Then
            sortItemNamesWK = Left(sortItemNamesWK, Len(sortItemNamesWK) - 1) & ""
            sortItemNamesWK = Mid(sortItemNamesWK, 2)
        End If
        ' Same 9-character trim as the plain message text, applied to the update-message variant
        ' that reads values from the form getters.
        If Len(KeyItmValuesForUpdMsgWK) > 9 Then
            KeyItmValuesForUpdMsgWK = Left(KeyItmValuesForUpdMsgWK, Len(KeyItmValuesForUpdMsgWK) - 9) & ""
        End If
        ' The exported key arguments and log arguments are the trimmed post-loop values.
        keyItmArgsWK = A02_14_01_ArgsWK
        logForkeyItmArgsWK = A02_14_03_ArgsItmLogWK
        tblRyakushoWK = Trim(LCase(Cells(cont当テーブル略名行, cont当テーブル略名列)))
        ' These two templates see the last row's slots plus slots 10 to 13 as they stand now. That
        ' means ■{keyItmArgs}■ is the A02_14_01 list and slot 13 is ■{updateArgs}■.
        A02_36_checkPkForUpdList_doWk = hinagataグループ名指定のhinagata変換(hinagataController, "02_36_checkPkForUpdList_do部品.txt", hinagataTemp)
        If 親子フラグ = True Then
            A02_39_checkPkForUpd_doWk = hinagataグループ名指定のhinagata変換(hinagataController, "02_39_JoinP_checkPkForUpd_do部品.txt", hinagataTemp)
        Else
            A02_39_checkPkForUpd_doWk = hinagataグループ名指定のhinagata変換(hinagataController, "02_39_checkPkForUpd_do部品.txt", hinagataTemp)
        End If
        ' Each element name from テーブル内通常Element項目名達マップ renders one piece with a small fresh array
        ' holding only the program name and the element. The pieces are appended to the caller's
        ' A02_37_EleNameWk.
        For Each EleName In テーブル内通常Element項目名達マップ
            hinagataTemp = New Object(2, 2) {}
            hinagataTemp(1, 1) = "■{prg_name}■"
            hinagataTemp(1, 2) = キャメル変換(Cells(cont当テーブルID行, cont当テーブルID列), False)
            hinagataTemp(2, 1) = "■{Item}■"
            hinagataTemp(2, 2) = EleName
            A02_37_EleNameWk &= hinagataグループ名指定のhinagata変換(hinagataController, "02_37_EleName部品.txt", hinagataTemp)
        Next
        ' A fresh array for the wrapper templates. Slot 1 is rewritten for each block, and later
        ' blocks overwrite slots 2 to 4 as needed.
        hinagataTemp = New Object(排列数, 2) {}
        If inslist_NASHIMOARI4sWk <> "" Then
            hinagataTemp(1, 1) = "■{02_42_01_inslist_NASHIMOARI4}■"
            hinagataTemp(1, 2) = inslist_NASHIMOARI4sWk
            A02_42_inslist_NASHIMOARI4sWk = hinagataグループ名指定のhinagata変換(hinagataController, "02_42_inslist_NASHIMOARI4s部品.txt", hinagataTemp)
        End If
        If inslist_NASHIMOARI5sWk <> "" Then
            hinagataTemp(1, 1) = "■{02_43_01_inslist_NASHIMOARI5}■"
            hinagataTemp(1, 2) = inslist_NASHIMOARI5sWk
            A02_43_inslist_NASHIMOARI5sWk = hinagataグループ名指定のhinagata変換(hinagataController, "02_43_inslist_NASHIMOARI5s部品.txt", hinagataTemp)
        End If
        ' Only the NASHIMOARI8 and NASHIMOARI9 wrappers need more than the accumulated body. Each
        ' block is skipped when no image or file row produced anything.
        If inslist_NASHIMOARI8sWk <> "" Then
            hinagataTemp(1, 1) = "■{02_46_01_inslist_NASHIMOARI8}■"
            hinagataTemp(1, 2) = inslist_NASHIMOARI8sWk
            hinagataTemp(2, 1) = "■{Prg_name}■"
            hinagataTemp(2, 2) = キャメル変換(Cells(cont当テーブルID行, cont当テーブルID列), True)
            hinagataTemp(3, 1) = "■{prg_name}■"
            hinagataTemp(3, 2) = キャメル変換(Cells(cont当テーブルID行, cont当テーブルID列), False)
            A02_46_inslist_NASHIMOARI8sWk = hinagataグループ名指定のhinagata変換(hinagataController, "02_46_inslist_NASHIMOARI8s部品.txt", hinagataTemp)
        End If
        ' The wrapper is filled with the trimmed key arguments and the trimmed key message text
        ' computed above.
        If inslist_NASHIMOARI9sWk <> "" Then
            hinagataTemp(1, 1) = "■{02_47_01_inslist_NASHIMOARI9}■"
            hinagataTemp(1, 2) = inslist_NASHIMOARI9sWk
            hinagataTemp(2, 1) = "■{prg_name}■"
            hinagataTemp(2, 2) = キャメル変換(Cells(cont当テーブルID行, cont当テーブルID列), False)
            hinagataTemp(3, 1) = "■{keyItmArgs}■"
            hinagataTemp(3, 2) = keyItmArgsWK
            hinagataTemp(4, 1) = "■{KeyItmValuesForMsg}■"
            hinagataTemp(4, 2) = KeyItmValuesForMsgWK
            A02_47_inslist_NASHIMOARI9sWk = hinagataグループ名指定のhinagata変換(hinagataController, "02_47_inslist_NASHIMOARI9s部品.txt", hinagataTemp)
        End If
    End Sub
End Class
