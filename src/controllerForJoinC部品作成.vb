''' <summary>
''' Builds the text pieces of a join-table controller from worksheet cells and dictionaries, and
''' hands every result back to the caller through ByRef parameters. The first Sub covers the
''' 大分類/中分類/小分類 elements listed in JoinC_テーブル内DbElement達マップ and the numbered primary-key columns.
''' The second walks the item rows from cont項目開始行 down to the first empty item-ID cell. Both fill
''' DbElementsWork, a table whose column 1 holds a ■{...}■ placeholder and column 2 its value, and
''' pass it either with a template file name to hinagataグループ名指定のhinagata変換 or with inline text to
''' 文字列変換. Pieces from several rows are joined through 先頭以外に改行付加. The first Sub also sets the shared
''' Public_PK_シーケンス有無.
''' </summary>
Public Class controllerForJoinC部品作成


    ''' <summary>
    ''' Produces the classification-related pieces in two passes. One pass covers each entry of
    ''' JoinC_テーブル内DbElement達マップ, cumulative per level. The other covers the primary-key columns
    ''' taken in their numbered order. The two pkHenkou flags then decide which whole-table pieces
    ''' are generated. Callers get empty strings for every piece whose condition does not hold,
    ''' because those outputs are cleared before the conditional blocks run.
    ''' </summary>
    Public Sub LrgmidsmlElements関連作成ForTblController(ByRef A02_01_00_LrgMidSmlPackageEntitysWK, ByRef B02_04_AutowiredDbElementsWk, ByRef B02_05_GetDbEleAryFirstWk, ByRef A02_06_GetDbEleArysWk, ByRef B02_07_GetDbEleAryFormSetWk, ByRef B02_08_JoinC_checkAndEditLrgmidsmlForWk, ByRef B02_09_JoinC_checkAndEditLrgmidsmlForWk, ByRef B02_10_int_IWk, ByRef B02_10_02_I_PLUSWk, ByRef B02_11_JoinC_checkAndEditLrgmidsmlForWk, ByRef B02_16_JoinC_checkAndEditLrgmidsmlForMethodWk, ByRef B02_17_00_JoinC_checkAndEditLrgmidsmlForMethodWk, ByRef A02_17_01_01_00_flgsTrueWk, ByRef A02_17_02_isCheckWk, ByRef A02_17_03_GetDbEleAryskWk, ByRef A02_20_00_JoinC_LrgMidSmlObjEmptysWK, ByRef B02_21_checkAndEditLrgmidsmlForWk, ByRef B02_23_GetDbEleAryFirstWk, ByRef A02_24_GetDbEleArysWk, ByRef B02_25_GetDbEleAryFormSetWk, ByRef A02_26_02_isCheckWk, ByRef A02_26_03_GetDbEleArysWk, ByRef B02_28_JoinC_checkAndEditLrgmidsmlForWk, ByRef A02_32_OtherObjNamesCopyToCsvWk, ByRef A02_33_JoinC_checkPkForInsList_doWk, ByRef A02_35_checkPkForIns_doWk, ByRef A02_34_checkPkForMethodWk, ByRef A02_38_JoinC_checkPkDupliForInsList_doWk, ByRef B02_10_int_I_ListUpdSubWk, ByRef B02_10_02_I_PLUS_ListUpdSubWk, ByRef A02_33_JoinC_checkPkForUpd_doWk)
        ' DbElementsWork is indexed from 1. Row numbers have no fixed meaning: the same row
        ' carries different placeholders at different steps, so whatever a row holds when a
        ' template is rendered is what that template sees.
        Dim DbElementsWork(100, 2)
        Dim i, j, keyCol, pkHenkouFlg, pkHenkouSeqFlg
        Dim getPkeysForDupliChkWk, getPkeysForFormWk, keyItmLastWK, keyItmLastJpnWK
        ' These accumulators start empty on every call. A02_01_00_LrgMidSmlPackageEntitysWK is not
        ' cleared here, so it is appended to whatever the caller passed in.
        ' B02_04_AutowiredDbElementsWk is also kept, and is only filled when it arrives empty.
        A02_06_GetDbEleArysWk = ""
        A02_17_01_01_00_flgsTrueWk = ""
        A02_17_02_isCheckWk = ""
        A02_17_03_GetDbEleAryskWk = ""
        A02_20_00_JoinC_LrgMidSmlObjEmptysWK = ""
        A02_24_GetDbEleArysWk = ""
        A02_26_02_isCheckWk = ""
        A02_26_03_GetDbEleArysWk = ""
        A02_32_OtherObjNamesCopyToCsvWk = ""

        ' pkHenkouSeqFlg becomes True when any PK column is a sequence. pkHenkouFlg becomes True
        ' once the map below has at least one entry.
        pkHenkouSeqFlg = False
        pkHenkouFlg = False

        ' Each key names one classification element. The same key must also exist in
        ' DbElement達マップ, because it is read from there without an Exists check.
        For Each keyCol In JoinC_テーブル内DbElement達マップ
            Dim DbElements As Scripting.Dictionary = JoinC_テーブル内DbElement達マップ.Item(keyCol)
            ' Set on every pass, so after the loop this flag is True exactly when the map was
            ' non-empty.
            pkHenkouFlg = True
            ' Re-dimensioning wipes rows 12–19 from the previous element, so flags and names never
            ' carry over between elements.
            ReDim DbElementsWork(100, 2)

            DbElementsWork(1, 1) = "■{prg_name}■"
            ' Row 1 gets the table ID with a lower-case first letter and row 2 the upper-case
            ' form, as selected by the Boolean argument to キャメル変換.
            DbElementsWork(1, 2) = キャメル変換(Cells(cont当テーブルID行, cont当テーブルID列), False)
            DbElementsWork(2, 1) = "■{Prg_name}■"
            DbElementsWork(2, 2) = キャメル変換(Cells(cont当テーブルID行, cont当テーブルID列), True)

            DbElementsWork(3, 1) = "■{LrgKeyId}■"
            DbElementsWork(3, 2) = ""
            ' Each optional key defaults to an empty value. The Exists test keeps the
            ' Scripting.Dictionary lookup from adding a missing key to DbElements.
            If DbElements.Exists("■{LrgKeyId}■") Then
                DbElementsWork(3, 2) = DbElements.Item("■{LrgKeyId}■")
            End If
            DbElementsWork(4, 1) = "■{lrgKeyId}■"
            DbElementsWork(4, 2) = ""
            If DbElements.Exists("■{lrgKeyId}■") Then
                DbElementsWork(4, 2) = DbElements.Item("■{lrgKeyId}■")
            End If

            DbElementsWork(5, 1) = "■{MidKeyId}■"
            DbElementsWork(5, 2) = ""
            If DbElements.Exists("■{MidKeyId}■") Then
                DbElementsWork(5, 2) = DbElements.Item("■{MidKeyId}■")
            End If
            DbElementsWork(6, 1) = "■{midKeyId}■"
            DbElementsWork(6, 2) = ""
            If DbElements.Exists("■{midKeyId}■") Then
                DbElementsWork(6, 2) = DbElements.Item("■{midKeyId}■")
            End If
            DbElementsWork(7, 1) = "■{SmlKeyId}■"
            DbElementsWork(7, 2) = ""
            If DbElements.Exists("■{SmlKeyId}■") Then
                DbElementsWork(7, 2) = DbElements.Item("■{SmlKeyId}■")
            End If
            DbElementsWork(8, 1) = "■{smlKeyId}■"
            DbElementsWork(8, 2) = ""
            If DbElements.Exists("■{smlKeyId}■") Then
                DbElementsWork(8, 2) = DbElements.Item("■{smlKeyId}■")
            End If

            DbElementsWork(9, 1) = "■{LrgKeyNm}■"
            DbElementsWork(9, 2) = ""
            If DbElements.Exists("■{LrgKeyNm}■") Then
                DbElementsWork(9, 2) = DbElements.Item("■{LrgKeyNm}■")
            End If
            DbElementsWork(10, 1) = "■{MidKeyNm}■"
            DbElementsWork(10, 2) = ""
            If DbElements.Exists("■{MidKeyNm}■") Then
                DbElementsWork(10, 2) = DbElements.Item("■{MidKeyNm}■")
            End If
            DbElementsWork(11, 1) = "■{SmlKeyNm}■"
            DbElementsWork(11, 2) = ""
            If DbElements.Exists("■{SmlKeyNm}■") Then
                DbElementsWork(11, 2) = DbElements.Item("■{SmlKeyNm}■")
            End If

            ' DbElementkeyColwk holds the per-element fragment texts (keyed by fragment name) and
            ' the ■{LrgName}■-style names used below.
            Dim DbElementkeyColwk As Scripting.Dictionary = DbElement達マップ.Item(keyCol)

            ' The three level blocks below are cumulative. 大分類 runs only the Lrg block, 中分類 runs
            ' Lrg and Mid, and 小分類 runs all three, always in Lrg→Mid→Sml order, so the accumulated
            ' text lists outer levels first.
            Dim 分類WK = DbElements.Item("分類WK")
            If 分類WK = "大分類" Or 分類WK = "中分類" Or 分類WK = "小分類" Then
                ' 02_01_01_LrgPackageEntity部品 
                If DbElementPackageEntitysMap.Exists(DbElementkeyColwk("02_01_01_LrgPackageEntity部品")) = False Then
                    ' The package-entity fragment is appended only when its text is not already a
                    ' key of DbElementPackageEntitysMap, which keeps an entity that is already
                    ' declared from being emitted again.
                    A02_01_00_LrgMidSmlPackageEntitysWK = 先頭以外に改行付加(A02_01_00_LrgMidSmlPackageEntitysWK) & 文字列変換(DbElementkeyColwk("02_01_01_LrgPackageEntity部品"), DbElementsWork)
                End If
                ' 02_17_01_01_01_flgsTrueLrg部品 
                A02_17_01_01_00_flgsTrueWk = 先頭以外に改行付加(A02_17_01_01_00_flgsTrueWk) & hinagataグループ名指定のhinagata変換(hinagataController, "02_17_01_01_01_flgsTrueLrg部品.txt", DbElementsWork)
                ' Row 17 is filled after the Lrg flgsTrue template has been rendered, so only the
                ' templates after it in this pass see ■{DBLrgKeyId}■.
                DbElementsWork(17, 1) = "■{DBLrgKeyId}■"
                DbElementsWork(17, 2) = DbElementkeyColwk("■{LrgKeyId}■")

                ' Row 12 defaults to empty. When the Lrg key check is 検索・入力Ajax, row 13 receives
                ' the name, and the rendered name-check text plus CRLF becomes row 12, which is
                ' then substituted into the isCheck fragment that follows.
                DbElementsWork(12, 1) = "■{If_LrgSelectFlg=false_Set_LrgName}■"
                DbElementsWork(12, 2) = ""
                If DbElements.Item("■{LrgKeyChk}■") = "検索・入力Ajax" Then
                    DbElementsWork(13, 1) = "■{LrgName}■"
                    DbElementsWork(13, 2) = DbElementkeyColwk("■{LrgName}■")
                    DbElementsWork(12, 2) = hinagataグループ名指定のhinagata変換(hinagataController, "02_17_02_01_JoinC_isCheckLrgName部品.txt", DbElementsWork) & vbCrLf
                End If
                ' 02_17_02_01_JoinC_isCheckLrg部品
                A02_17_02_isCheckWk = 先頭以外に改行付加(A02_17_02_isCheckWk) & 文字列変換(DbElementkeyColwk("02_17_02_01_JoinC_isCheckLrg部品"), DbElementsWork)

                ' 02_20_01_LrgObjEmpty部品
                A02_20_00_JoinC_LrgMidSmlObjEmptysWK = 先頭以外に改行付加(A02_20_00_JoinC_LrgMidSmlObjEmptysWK) & 文字列変換(DbElementkeyColwk("02_20_01_LrgObjEmpty部品"), DbElementsWork)

                ' Row 12 is reset because it still holds the JoinC name-check text. The non-JoinC
                ' isCheck fragment needs its own rendering from the 02_26 template.
                DbElementsWork(12, 1) = "■{If_LrgSelectFlg=false_Set_LrgName}■"
                DbElementsWork(12, 2) = ""
                If DbElements.Item("■{LrgKeyChk}■") = "検索・入力Ajax" Then
                    DbElementsWork(13, 1) = "■{LrgName}■"
                    DbElementsWork(13, 2) = DbElementkeyColwk("■{LrgName}■")
                    DbElementsWork(12, 2) = hinagataグループ名指定のhinagata変換(hinagataController, "02_26_02_01_isCheckLrgName部品.txt", DbElementsWork) & vbCrLf
                End If
                ' 02_26_02_01_isCheckLrg部品
                A02_26_02_isCheckWk = 先頭以外に改行付加(A02_26_02_isCheckWk) & 文字列変換(DbElementkeyColwk("02_26_02_01_isCheckLrg部品"), DbElementsWork)

                ' Rows 12 and 13 are now repurposed for the CSV-copy template. Row 12 takes the
                ' LrgKeyId value read from DbElements (row 3), and row 13 takes the level's
                ' display name.
                DbElementsWork(12, 1) = "■{LrgMidSmlTbl}■"
                DbElementsWork(12, 2) = DbElementsWork(3, 2) ' LrgKeyId
                DbElementsWork(13, 1) = "■{LrgMidSmlName}■"
                DbElementsWork(13, 2) = DbElementkeyColwk("■{LrgName}■")

                ' One CSV-copy line is added per level, so a 小分類 element contributes three lines:
                ' Lrg, Mid and Sml.
                A02_32_OtherObjNamesCopyToCsvWk = 先頭以外に改行付加(A02_32_OtherObjNamesCopyToCsvWk) & hinagataグループ名指定のhinagata変換(hinagataController, "02_32_01_OtherObjNameCopyToCsv部品.txt", DbElementsWork)

            End If
            If 分類WK = "中分類" Or 分類WK = "小分類" Then
                ' 02_01_02_MidPackageEntity部品 
                If DbElementPackageEntitysMap.Exists(DbElementkeyColwk("02_01_02_MidPackageEntity部品")) = False Then
                    A02_01_00_LrgMidSmlPackageEntitysWK = 先頭以外に改行付加(A02_01_00_LrgMidSmlPackageEntitysWK) & 文字列変換(DbElementkeyColwk("02_01_02_MidPackageEntity部品"), DbElementsWork)
                End If
                ' 02_17_01_01_02_flgsTrueMid部品
                A02_17_01_01_00_flgsTrueWk = 先頭以外に改行付加(A02_17_01_01_00_flgsTrueWk) & hinagataグループ名指定のhinagata変換(hinagataController, "02_17_01_01_02_flgsTrueMid部品.txt", DbElementsWork)
                ' As with row 17, ■{DBMidKeyId}■ is set after the Mid flgsTrue template, so only
                ' later templates use it.
                DbElementsWork(18, 1) = "■{DBMidKeyId}■"
                DbElementsWork(18, 2) = DbElementkeyColwk("■{MidKeyId}■")

                DbElementsWork(12, 1) = "■{If_MidSelectFlg=false_Set_MidName}■"
                DbElementsWork(12, 2) = ""
                ' This follows the Lrg pattern keyed on MidKeyChk. Row 12 becomes the rendered
                ' JoinC Mid name-check plus CRLF, or stays empty.
                If DbElements.Item("■{MidKeyChk}■") = "検索・入力Ajax" Then
                    DbElementsWork(13, 1) = "■{MidName}■"
                    DbElementsWork(13, 2) = DbElementkeyColwk("■{MidName}■")
                    DbElementsWork(12, 2) = hinagataグループ名指定のhinagata変換(hinagataController, "02_17_02_02_JoinC_isCheckLrgMidName部品.txt", DbElementsWork) & vbCrLf
                End If

                ' 02_17_02_02_JoinC_isCheckLrgMid部品
                A02_17_02_isCheckWk = 先頭以外に改行付加(A02_17_02_isCheckWk) & 文字列変換(DbElementkeyColwk("02_17_02_02_JoinC_isCheckLrgMid部品"), DbElementsWork)
                ' 02_20_02_MidObjEmpty部品　
                A02_20_00_JoinC_LrgMidSmlObjEmptysWK = 先頭以外に改行付加(A02_20_00_JoinC_LrgMidSmlObjEmptysWK) & 文字列変換(DbElementkeyColwk("02_20_02_MidObjEmpty部品"), DbElementsWork)

                ' Row 12 is re-rendered with the 02_26 Mid name-check before the non-JoinC isCheck
                ' fragment, for the same reason as the Lrg block.
                DbElementsWork(12, 1) = "■{If_MidSelectFlg=false_Set_MidName}■"
                DbElementsWork(12, 2) = ""
                If DbElements.Item("■{MidKeyChk}■") = "検索・入力Ajax" Then
                    DbElementsWork(13, 1) = "■{MidName}■"
                    DbElementsWork(13, 2) = DbElementkeyColwk("■{MidName}■")
                    DbElementsWork(12, 2) = hinagataグループ名指定のhinagata変換(hinagataController, "02_26_02_02_isCheckLrgMidName部品.txt", DbElementsWork) & vbCrLf
                End If
                ' 02_26_02_02_isCheckLrgMid部品　
                A02_26_02_isCheckWk = 先頭以外に改行付加(A02_26_02_isCheckWk) & 文字列変換(DbElementkeyColwk("02_26_02_02_isCheckLrgMid部品"), DbElementsWork)

                ' Row 12 switches to the MidKeyId value from row 5, so the CSV line names the Mid
                ' table and its name.
                DbElementsWork(12, 1) = "■{LrgMidSmlTbl}■"
                DbElementsWork(12, 2) = DbElementsWork(5, 2) '■{MidKeyId}■
                DbElementsWork(13, 1) = "■{LrgMidSmlName}■"
                DbElementsWork(13, 2) = DbElementkeyColwk("■{MidName}■")
                A02_32_OtherObjNamesCopyToCsvWk = 先頭以外に改行付加(A02_32_OtherObjNamesCopyToCsvWk) & hinagataグループ名指定のhinagata変換(hinagataController, "02_32_01_OtherObjNameCopyToCsv部品.txt", DbElementsWork)
            End If
            If 分類WK = "小分類" Then
                ' 02_01_03_SmlPackageEntity部品
                If DbElementPackageEntitysMap.Exists(DbElementkeyColwk("02_01_03_SmlPackageEntity部品")) = False Then
                    A02_01_00_LrgMidSmlPackageEntitysWK = 先頭以外に改行付加(A02_01_00_LrgMidSmlPackageEntitysWK) & 文字列変換(DbElementkeyColwk("02_01_03_SmlPackageEntity部品"), DbElementsWork)
                End If

                ' 02_17_01_01_03_flgsTrueSml部品 　
                DbElementsWork(19, 1) = "■{DBSmlKeyId}■"
                DbElementsWork(19, 2) = DbElementkeyColwk("■{SmlKeyId}■")
                A02_17_01_01_00_flgsTrueWk = 先頭以外に改行付加(A02_17_01_01_00_flgsTrueWk) & hinagataグループ名指定のhinagata変換(hinagataController, "02_17_01_01_03_flgsTrueSml部品.txt", DbElementsWork)

                DbElementsWork(12, 1) = "■{If_SmlSelectFlg=false_Set_SmlName}■"
                DbElementsWork(12, 2) = ""
                If DbElements.Item("■{SmlKeyChk}■") = "検索・入力Ajax" Then
                    DbElementsWork(13, 1) = "■{SmlName}■"
                    DbElementsWork(13, 2) = DbElementkeyColwk("■{SmlName}■")
                    DbElementsWork(12, 2) = hinagataグループ名指定のhinagata変換(hinagataController, "02_17_02_03_JoinC_isCheckLrgMidSmlName部品.txt", DbElementsWork) & vbCrLf
                End If
                ' 02_17_02_03_JoinC_isCheckLrgMidSml部品
                A02_17_02_isCheckWk = 先頭以外に改行付加(A02_17_02_isCheckWk) & 文字列変換(DbElementkeyColwk("02_17_02_03_JoinC_isCheckLrgMidSml部品"), DbElementsWork)

                ' 02_20_03_SmlObjEmpty部品 　
                A02_20_00_JoinC_LrgMidSmlObjEmptysWK = 先頭以外に改行付加(A02_20_00_JoinC_LrgMidSmlObjEmptysWK) & 文字列変換(DbElementkeyColwk("02_20_03_SmlObjEmpty部品"), DbElementsWork)


                DbElementsWork(12, 1) = "■{If_SmlSelectFlg=false_Set_SmlName}■"
                DbElementsWork(12, 2) = ""
                If DbElements.Item("■{SmlKeyChk}■") = "検索・入力Ajax" Then
                    DbElementsWork(13, 1) = "■{SmlName}■"
                    DbElementsWork(13, 2) = DbElementkeyColwk("■{SmlName}■")
                    DbElementsWork(12, 2) = hinagataグループ名指定のhinagata変換(hinagataController, "02_26_02_03_isCheckLrgMidSmlName部品.txt", DbElementsWork) & vbCrLf
                End If

                ' 02_26_02_03_isCheckLrgMidSml部品 　
                A02_26_02_isCheckWk = 先頭以外に改行付加(A02_26_02_isCheckWk) & 文字列変換(DbElementkeyColwk("02_26_02_03_isCheckLrgMidSml部品"), DbElementsWork)

                ' Row 12 takes the SmlKeyId value from row 7 for the third CSV line of a 小分類
                ' element.
                DbElementsWork(12, 1) = "■{LrgMidSmlTbl}■"
                DbElementsWork(12, 2) = DbElementsWork(7, 2) '■{SmlKeyId}■
                DbElementsWork(13, 1) = "■{LrgMidSmlName}■"
                DbElementsWork(13, 2) = DbElementkeyColwk("■{SmlName}■")
                A02_32_OtherObjNamesCopyToCsvWk = 先頭以外に改行付加(A02_32_OtherObjNamesCopyToCsvWk) & hinagataグループ名指定のhinagata変換(hinagataController, "02_32_01_OtherObjNameCopyToCsv部品.txt", DbElementsWork)

            End If

            ' The select-flag rows are reset here, after the level blocks, so only the GetDbEleAry
            ' fragments below see their values; during the level blocks they are still empty from
            ' the ReDim.
            DbElementsWork(14, 1) = "■{LrgSelectFlg}■"
            DbElementsWork(14, 2) = ""
            DbElementsWork(15, 1) = "■{MidSelectFlg}■"
            DbElementsWork(15, 2) = ""
            DbElementsWork(16, 1) = "■{SmlSelectFlg}■"
            DbElementsWork(16, 2) = ""

            ' For 大分類 only the Lrg flag is set: ", false" when LrgKeyChk is 検索・入力Ajax, otherwise
            ' it stays empty.
            If 分類WK = "大分類" Then
                If DbElements.Item("■{LrgKeyChk}■") = "検索・入力Ajax" Then
                    DbElementsWork(14, 2) = ", false"
                End If
                '  02_06_01_GetDbEleAryLrg部品
                A02_06_GetDbEleArysWk = 先頭以外に改行付加(A02_06_GetDbEleArysWk) & 文字列変換(DbElementkeyColwk("02_06_01_GetDbEleAryLrg部品"), DbElementsWork)
                ' 02_17_03_01_JoinC_GetDbEleAryLrg部品
                A02_17_03_GetDbEleAryskWk = 先頭以外に改行付加(A02_17_03_GetDbEleAryskWk) & 文字列変換(DbElementkeyColwk("02_17_03_01_JoinC_GetDbEleAryLrg部品"), DbElementsWork)
                ' 02_24_01_GetDbEleAryLrg部品
                A02_24_GetDbEleArysWk = 先頭以外に改行付加(A02_24_GetDbEleArysWk) & 文字列変換(DbElementkeyColwk("02_24_01_GetDbEleAryLrg部品"), DbElementsWork)
                ' 02_26_03_01_GetDbEleAryLrg部品
                A02_26_03_GetDbEleArysWk = 先頭以外に改行付加(A02_26_03_GetDbEleArysWk) & 文字列変換(DbElementkeyColwk("02_26_03_01_GetDbEleAryLrg部品"), DbElementsWork)

            End If
            If 分類WK = "中分類" Then
                ' Flags are written only if at least one level uses 検索・入力Ajax. In that case the
                ' Ajax levels get ", false" and the others ", true". For example, Lrg=検索・入力Ajax
                ' with a non-Ajax Mid gives ", false" and ", true"; with neither Ajax, both rows
                ' stay empty.
                If DbElements.Item("■{LrgKeyChk}■") = "検索・入力Ajax" Or DbElements.Item("■{MidKeyChk}■") = "検索・入力Ajax" Then

                    If DbElements.Item("■{LrgKeyChk}■") = "検索・入力Ajax" Then
                        DbElementsWork(14, 2) = ", false"
                    Else
                        DbElementsWork(14, 2) = ", true"
                    End If
                    If DbElements.Item("■{MidKeyChk}■") = "検索・入力Ajax" Then
                        DbElementsWork(15, 2) = ", false"
                    Else
                        DbElementsWork(15, 2) = ", true"
                    End If
                End If
                ' 02_06_02_GetDbEleAryLrgMid部品 
                A02_06_GetDbEleArysWk = 先頭以外に改行付加(A02_06_GetDbEleArysWk) & 文字列変換(DbElementkeyColwk("02_06_02_GetDbEleAryLrgMid部品"), DbElementsWork)
                ' 02_17_03_02_JoinC_GetDbEleAryLrgMid部品 
                A02_17_03_GetDbEleAryskWk = 先頭以外に改行付加(A02_17_03_GetDbEleAryskWk) & 文字列変換(DbElementkeyColwk("02_17_03_02_JoinC_GetDbEleAryLrgMid部品"), DbElementsWork)
                ' 02_24_02_GetDbEleAryLrgMid部品
                A02_24_GetDbEleArysWk = 先頭以外に改行付加(A02_24_GetDbEleArysWk) & 文字列変換(DbElementkeyColwk("02_24_02_GetDbEleAryLrgMid部品"), DbElementsWork)

                ' 02_26_03_02_GetDbEleAryLrgMid部品
                A02_26_03_GetDbEleArysWk = 先頭以外に改行付加(A02_26_03_GetDbEleArysWk) & 文字列変換(DbElementkeyColwk("02_26_03_02_GetDbEleAryLrgMid部品"), DbElementsWork)
            End If
            If 分類WK = "小分類" Then
                ' Same rule across three levels. If only SmlKeyChk is 検索・入力Ajax, rows 14–16 become
                ' ", true", ", true", ", false"; if none is Ajax, all three stay empty.
                If DbElements.Item("■{LrgKeyChk}■") = "検索・入力Ajax" Or DbElements.Item("■{MidKeyChk}■") = "検索・入力Ajax" Or DbElements.Item("■{SmlKeyChk}■") = "検索・入力Ajax" Then
                    If DbElements.Item("■{LrgKeyChk}■") = "検索・入力Ajax" Then
                        DbElementsWork(14, 2) = ", false"
                    Else
                        DbElementsWork(14, 2) = ", true"
                    End If
                    If DbElements.Item("■{MidKeyChk}■") = "検索・入力Ajax" Then
                        DbElementsWork(15, 2) = ", false"
                    Else
                        DbElementsWork(15, 2) = ", true"

                    End If
                    If DbElements.Item("■{SmlKeyChk}■") = "検索・入力Ajax" Then
                        DbElementsWork(16, 2) = ", false"
                    Else
                        DbElementsWork(16, 2) = ", true"

                    End If
                End If
                ' 02_06_03_GetDbEleAryLrgMidSml部品
                A02_06_GetDbEleArysWk = 先頭以外に改行付加(A02_06_GetDbEleArysWk) & 文字列変換(DbElementkeyColwk("02_06_03_GetDbEleAryLrgMidSml部品"), DbElementsWork)
                ' 02_17_03_03_JoinC_GetDbEleAryLrgMidSml部品
                A02_17_03_GetDbEleAryskWk = 先頭以外に改行付加(A02_17_03_GetDbEleAryskWk) & 文字列変換(DbElementkeyColwk("02_17_03_03_JoinC_GetDbEleAryLrgMidSml部品"), DbElementsWork)
                ' 02_24_03_GetDbEleAryLrgMidSml部品
                A02_24_GetDbEleArysWk = 先頭以外に改行付加(A02_24_GetDbEleArysWk) & 文字列変換(DbElementkeyColwk("02_24_03_GetDbEleAryLrgMidSml部品"), DbElementsWork)
                ' 02_26_03_03_GetDbEleAryLrgMidSml部品
                A02_26_03_GetDbEleArysWk = 先頭以外に改行付加(A02_26_03_GetDbEleArysWk) & 文字列変換(DbElementkeyColwk("02_26_03_03_GetDbEleAryLrgMidSml部品"), DbElementsWork)

            End If

        Next


        ' Resets the shared sequence indicator, then scans every item row once. The scan does two
        ' things: it detects a sequence PK, and it counts the rows with a non-blank PK cell.
        Public_PK_シーケンス有無 = "無"
        Dim pkCnt = 0
        i = cont項目開始行
        ' The scan stops at the first row whose item-ID cell is empty, so items below a blank row
        ' are ignored.
        Do While Cells(i, cont項目名ID列) <> ""
            ' "シーケンス" is five characters long, so Left(…, 5) matches every check-content value
            ' that starts with it, such as "シーケンス(A+数字)". The indicator is only set when that row
            ' is also a PK.
            If Cells(i, cont項目チェック内容列) <> "" And Left(Cells(i, cont項目チェック内容列), 5) = "シーケンス" Then
                If Trim(Cells(i, contPK列)) <> "" Then
                    pkHenkouSeqFlg = True
                    Public_PK_シーケンス有無 = "有"
                End If
            End If
            If Trim(Cells(i, contPK列)) <> "" Then
                pkCnt = pkCnt + 1
            End If
            i = i + 1
        Loop

        ' Each PK ordinal 1..pkCnt is looked up by rescanning all rows, so the keys are emitted in
        ' PK-number order rather than row order. A PK cell holding anything other than one of
        ' those numbers is counted but never matched.
        For j = 1 To pkCnt
            ReDim DbElementsWork(100, 2)

            i = cont項目開始行
            Do While Cells(i, cont項目名ID列) <> ""

                ' Str(j) yields a leading space for positive numbers and Trim removes it, so j=2
                ' matches a cell containing "2" but not one containing "02".
                If Trim(Cells(i, contPK列)) = Trim(Str(j)) Then

                    DbElementsWork(1, 1) = "■{prg_name}■"
                    DbElementsWork(1, 2) = キャメル変換(Cells(cont当テーブルID行, cont当テーブルID列), False)
                    DbElementsWork(2, 1) = "■{item_name}■"
                    DbElementsWork(2, 2) = キャメル変換(Cells(i, cont項目名ID列), False)
                    DbElementsWork(3, 1) = "■{Item_name}■"
                    DbElementsWork(3, 2) = キャメル変換(Cells(i, cont項目名ID列), True)
                    DbElementsWork(4, 1) = "■{ItmJpnName}■"
                    DbElementsWork(4, 2) = Trim(Cells(i, cont項目名日本語列))

                    ' Each key adds text of the form " <prg>…Upload.get<Item>() + ":" +", which is
                    ' trimmed after the loop.
                    getPkeysForDupliChkWk = getPkeysForDupliChkWk & 文字列変換(" ■{prg_name}■■{Join}■Upload.get■{Item_name}■() + "":"" +", DbElementsWork)

                    If 属性がBIGINT(i) Then
                        getPkeysForFormWk = getPkeysForFormWk & 文字列変換(" ■{prg_name}■JoinCForm.get■{Item_name}■(),", DbElementsWork)
                    Else
                        getPkeysForFormWk = getPkeysForFormWk & 文字列変換(" ■{prg_name}■JoinCForm.get■{Item_name}■(),", DbElementsWork)
                    End If

                    ' These are overwritten on every match, so they end up holding the key with
                    ' the highest PK number.
                    keyItmLastWK = 文字列変換("■{item_name}■", DbElementsWork)
                    keyItmLastJpnWK = 文字列変換("■{ItmJpnName}■", DbElementsWork)
                End If

                i = i + 1
            Loop
        Next j

        ' Two trailing characters (" +") and the leading space are removed. For keys A and B this
        ' gives `<prg>…Upload.getA() + ":" + <prg>…Upload.getB() + ":"`. The length test skips the
        ' trim when no key was found.
        If Len(getPkeysForDupliChkWk) > 1 Then
            getPkeysForDupliChkWk = Left(getPkeysForDupliChkWk, Len(getPkeysForDupliChkWk) - 2)
            getPkeysForDupliChkWk = Mid(getPkeysForDupliChkWk, 2)
        End If
        ' The trailing comma and the leading space are removed. For keys A and B this gives
        ' `<prg>JoinCForm.getA(), <prg>JoinCForm.getB()`.
        If Len(getPkeysForFormWk) > 1 Then
            getPkeysForFormWk = Left(getPkeysForFormWk, Len(getPkeysForFormWk) - 1)
            getPkeysForFormWk = Mid(getPkeysForFormWk, 2)
        End If

        ' Rows 1–6 are overwritten for the PK-method template. Any higher rows keep what the last
        ' fill left in the array.
        DbElementsWork(1, 1) = "■{prg_name}■"
        DbElementsWork(1, 2) = キャメル変換(Cells(cont当テーブルID行, cont当テーブルID列), False)
        DbElementsWork(2, 1) = "■{Prg_name}■"
        DbElementsWork(2, 2) = キャメル変換(Cells(cont当テーブルID行, cont当テーブルID列), True)

        DbElementsWork(3, 1) = "■{getPkeysForDupliChk}■"
        DbElementsWork(3, 2) = getPkeysForDupliChkWk
        DbElementsWork(4, 1) = "■{getPkeysForForm}■"
        DbElementsWork(4, 2) = getPkeysForFormWk
        DbElementsWork(5, 1) = "■{keyItmLast}■"
        DbElementsWork(5, 2) = keyItmLastWK

        DbElementsWork(6, 1) = "■{keyItmLastJpn}■"
        DbElementsWork(6, 2) = keyItmLastJpnWK
        A02_34_checkPkForMethodWk = hinagataグループ名指定のhinagata変換(hinagataController, "02_34_checkPkForMethod部品.txt", DbElementsWork)


        ' The PK duplicate-check piece is produced only when no PK column is a sequence; otherwise
        ' it is empty.
        If pkHenkouSeqFlg = False Then
            A02_38_JoinC_checkPkDupliForInsList_doWk = hinagataグループ名指定のhinagata変換(hinagataController, "02_38_JoinC_checkPkDupliForInsList_do部品.txt", DbElementsWork)
        Else
            A02_38_JoinC_checkPkDupliForInsList_doWk = ""
        End If

        ' All of these outputs are cleared first, so each branch skipped below leaves its piece as
        ' an empty string rather than the caller's old value.
        B02_05_GetDbEleAryFirstWk = ""
        B02_07_GetDbEleAryFormSetWk = ""
        B02_08_JoinC_checkAndEditLrgmidsmlForWk = ""

        B02_09_JoinC_checkAndEditLrgmidsmlForWk = ""
        B02_10_int_IWk = ""
        B02_10_02_I_PLUSWk = ""
        B02_10_int_I_ListUpdSubWk = ""
        B02_10_02_I_PLUS_ListUpdSubWk = ""
        B02_11_JoinC_checkAndEditLrgmidsmlForWk = ""
        B02_16_JoinC_checkAndEditLrgmidsmlForMethodWk = ""
        B02_17_00_JoinC_checkAndEditLrgmidsmlForMethodWk = ""
        B02_21_checkAndEditLrgmidsmlForWk = ""
        B02_23_GetDbEleAryFirstWk = ""
        B02_25_GetDbEleAryFormSetWk = ""
        B02_28_JoinC_checkAndEditLrgmidsmlForWk = ""

        A02_33_JoinC_checkPkForInsList_doWk = ""
        A02_35_checkPkForIns_doWk = ""
        A02_33_JoinC_checkPkForUpd_doWk = ""

        ' Runs when the element map was non-empty or when no PK is a sequence. Only a table with
        ' an empty map and a sequence PK skips everything here.
        If pkHenkouFlg = True Or pkHenkouSeqFlg = False Then
            ReDim DbElementsWork(100, 2)
            DbElementsWork(1, 1) = "■{prg_name}■"
            DbElementsWork(1, 2) = キャメル変換(Cells(cont当テーブルID行, cont当テーブルID列), False)
            DbElementsWork(2, 1) = "■{Prg_name}■"
            DbElementsWork(2, 2) = キャメル変換(Cells(cont当テーブルID行, cont当テーブルID列), True)

            DbElementsWork(3, 1) = "■{parent_Prg_name}■"
            ' Rows 3 and 4 take the parent table from Public_Joinテーブルマップ in lower and upper
            ' first-letter form.
            DbElementsWork(3, 2) = キャメル変換(Public_Joinテーブルマップ.Item("親テーブル"), False)
            DbElementsWork(4, 1) = "■{Parent_Prg_name}■"
            DbElementsWork(4, 2) = キャメル変換(Public_Joinテーブルマップ.Item("親テーブル"), True)

            B02_10_int_IWk = hinagataグループ名指定のhinagata変換(hinagataController, "02_10_int_I部品.txt", DbElementsWork)
            B02_10_02_I_PLUSWk = hinagataグループ名指定のhinagata変換(hinagataController, "02_10_02_I_PLUS部品.txt", DbElementsWork)


            ' The insert/update PK-check pieces exist only for tables without a sequence PK,
            ' matching the 02_38 rule above.
            If pkHenkouSeqFlg = False Then
                A02_33_JoinC_checkPkForInsList_doWk = hinagataグループ名指定のhinagata変換(hinagataController, "02_33_JoinC_checkPkForInsList_do部品.txt", DbElementsWork)
                A02_33_JoinC_checkPkForUpd_doWk = hinagataグループ名指定のhinagata変換(hinagataController, "02_33_JoinC_checkPkForUpd_do部品.txt", DbElementsWork)
                A02_35_checkPkForIns_doWk = hinagataグループ名指定のhinagata変換(hinagataController, "02_35_checkPkForIns_do部品.txt", DbElementsWork)
            Else
                A02_33_JoinC_checkPkForInsList_doWk = ""
                A02_33_JoinC_checkPkForUpd_doWk = ""
                A02_35_checkPkForIns_doWk = ""
            End If

            ' The element-dependent pieces are built only when the map had entries.
            If pkHenkouFlg = True Then
                ' These render the same two templates as the unconditional pieces above, with the
                ' same DbElementsWork.
                B02_10_int_I_ListUpdSubWk = hinagataグループ名指定のhinagata変換(hinagataController, "02_10_int_I部品.txt", DbElementsWork)
                B02_10_02_I_PLUS_ListUpdSubWk = hinagataグループ名指定のhinagata変換(hinagataController, "02_10_02_I_PLUS部品.txt", DbElementsWork)
                ' The existing value is kept if the caller passed one in, so repeated calls do not
                ' regenerate or replace it.
                If B02_04_AutowiredDbElementsWk = "" Then
                    B02_04_AutowiredDbElementsWk = hinagataグループ名指定のhinagata変換(hinagataController, "02_04_AutowiredDbElements部品.txt", DbElementsWork)
                End If
                B02_05_GetDbEleAryFirstWk = hinagataグループ名指定のhinagata変換(hinagataController, "02_05_GetDbEleAryFirst部品.txt", DbElementsWork)
                B02_07_GetDbEleAryFormSetWk = hinagataグループ名指定のhinagata変換(hinagataController, "02_07_GetDbEleAryFormSet部品.txt", DbElementsWork)
                B02_08_JoinC_checkAndEditLrgmidsmlForWk = hinagataグループ名指定のhinagata変換(hinagataController, "02_08_JoinC_checkAndEditLrgmidsmlFor部品.txt", DbElementsWork)
                B02_09_JoinC_checkAndEditLrgmidsmlForWk = hinagataグループ名指定のhinagata変換(hinagataController, "02_09_JoinC_checkAndEditLrgmidsmlFor部品.txt", DbElementsWork)
                B02_11_JoinC_checkAndEditLrgmidsmlForWk = hinagataグループ名指定のhinagata変換(hinagataController, "02_11_JoinC_checkAndEditLrgmidsmlFor部品.txt", DbElementsWork)
                B02_16_JoinC_checkAndEditLrgmidsmlForMethodWk = hinagataグループ名指定のhinagata変換(hinagataController, "02_16_JoinC_checkAndEditLrgmidsmlForMethod部品.txt", DbElementsWork)
                B02_21_checkAndEditLrgmidsmlForWk = hinagataグループ名指定のhinagata変換(hinagataController, "02_21_checkAndEditLrgmidsmlFor部品.txt", DbElementsWork)
                B02_23_GetDbEleAryFirstWk = hinagataグループ名指定のhinagata変換(hinagataController, "02_23_GetDbEleAryFirst部品.txt", DbElementsWork)
                B02_25_GetDbEleAryFormSetWk = hinagataグループ名指定のhinagata変換(hinagataController, "02_25_GetDbEleAryFormSet部品.txt", DbElementsWork)
                B02_28_JoinC_checkAndEditLrgmidsmlForWk = hinagataグループ名指定のhinagata変換(hinagataController, "02_28_JoinC_checkAndEditLrgmidsmlFor部品.txt", DbElementsWork)

                ' The accumulated ObjEmpty lines are indented one extra tab and wrapped. A02_20_00
                ' is then replaced by the wrapped result, so the caller receives the wrapper
                ' rather than the raw lines.
                DbElementsWork(5, 1) = "■{02_20_00_LrgMidSmlObjEmpty}■"
                DbElementsWork(5, 2) = 左側タブを増やす(A02_20_00_JoinC_LrgMidSmlObjEmptysWK, 1)
                A02_20_00_JoinC_LrgMidSmlObjEmptysWK = hinagataグループ名指定のhinagata変換(hinagataController, "02_20_00_JoinC_LrgMidSmlObjEmptys部品.txt", DbElementsWork)

                ' Rows 6–9 feed the accumulated pieces into the method template. B02_05 must
                ' already be rendered above, because row 8 copies its value.
                DbElementsWork(6, 1) = "■{02_17_01_01_00_flgsTrue}■"
                DbElementsWork(6, 2) = A02_17_01_01_00_flgsTrueWk
                DbElementsWork(7, 1) = "■{02_17_02_isCheck}■"
                DbElementsWork(7, 2) = A02_17_02_isCheckWk
                DbElementsWork(8, 1) = "■{02_05_GetDbEleAryFirst}■"
                DbElementsWork(8, 2) = B02_05_GetDbEleAryFirstWk
                DbElementsWork(9, 1) = "■{02_17_03_GetDbEleArys}■"
                DbElementsWork(9, 2) = A02_17_03_GetDbEleAryskWk
                B02_17_00_JoinC_checkAndEditLrgmidsmlForMethodWk = hinagataグループ名指定のhinagata変換(hinagataController, "02_17_00_JoinC_checkAndEditLrgmidsmlForMethod部品.txt", DbElementsWork)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Produces the item-level pieces in one pass over the item rows. These cover upload items,
    ''' register/update argument lists, sequence key code, search conditions, list-item lines and
    ''' image/file handling. After the pass it trims the separators and renders the wrapper
    ''' templates that need the finished lists.
    ''' </summary>
    Public Sub 項目関連作成ForTblController(ByRef sortItemNamesWK, ByRef A02_02_PKeySeqLenWK, ByRef A02_03_AutowiredSeqWK, ByRef A02_12_JoinC_UploadItemsWK, ByRef A02_13_01_SeqKeyItmWK, ByRef A02_13_getKeyItmSeqWK, ByRef A02_14_00_registerArgsWK, ByRef A02_15_getTblPrgameWK, ByRef A02_15_getTblPrgameInsDoWK, ByRef A02_18_prmCommentKeyItmsWK, ByRef A02_19_ReqPrmKeyItmsWK, ByRef A02_22_updateArgsWK, ByRef OtherCopyPropertiesFromFormWK, ByRef A02_29_JoinC_ItmsWK, ByRef A02_30_wheresWK, ByRef A02_31_ArgLstsWK, ByRef A02_32_OtherObjNamesCopyToCsvWk, ByRef KeyItmValuesForMsgWK, ByRef KeyItmValuesForUpdMsgWK, ByRef keyItmArgsWK, ByRef keyItmFirstWK, ByRef logForkeyItmArgsWK, ByRef tblRyakushoWK, ByRef A02_36_checkPkForUpdList_doWk, ByRef A02_37_EleNameWk, ByRef A02_39_checkPkForUpd_doWk, ByRef A02_40_JoinC_makePasswordWk, ByRef inslist_NASHIMOARI1Wk, ByRef inslist_NASHIMOARI2Wk, ByRef A02_41_inslist_NASHIMOARI3Wk, ByRef A02_42_inslist_NASHIMOARI4sWk, ByRef A02_43_inslist_NASHIMOARI5sWk, ByRef A02_44_inslist_NASHIMOARI6Wk, ByRef A02_45_inslist_NASHIMOARI7Wk, ByRef A02_46_inslist_NASHIMOARI8sWk, ByRef A02_47_inslist_NASHIMOARI9sWk, ByRef A02_49_JoinC_UploadItemsWK)
        ' whereArgsCsvs is a separate placeholder table for the image/file templates, so filling
        ' it does not disturb the rows of DbElementsWork that later steps of the same row still
        ' read.
        Dim DbElementsWork(100, 2), whereArgsCsvs(100, 2)
        Dim i, chkJoinTblSu, EleName, updateArgsWk, ins_nashimoari4sWk, ins_nashimoari5sWk, ins_NASHIMOARI8sWk, ins_NASHIMOARI9sWk
        ' The two lists pair up by position: child key k joins to parent key k. Entries are
        ' compared exactly as split, so a child key must be lower case with no spaces around it to
        ' match an item ID.
        Dim childMatchKeyAryWk = Split(Public_Joinテーブルマップ.Item("子テーブル主キー"), ",")
        Dim parentMatchKeyAryWk = Split(Public_Joinテーブルマップ.Item("親テーブル主キー"), ",")

        ' These outputs are reset per call. KeyItmValuesForMsgWK, KeyItmValuesForUpdMsgWK,
        ' keyItmFirstWK, A02_37, A02_40, A02_49 and the inslist outputs are not reset, so they
        ' build on what the caller passes in.
        sortItemNamesWK = ""
        A02_02_PKeySeqLenWK = ""
        A02_03_AutowiredSeqWK = ""
        A02_12_JoinC_UploadItemsWK = ""
        A02_13_01_SeqKeyItmWK = ""
        A02_13_getKeyItmSeqWK = ""
        A02_14_00_registerArgsWK = ""
        Dim registerArgsWk = ""
        A02_15_getTblPrgameWK = ""
        A02_15_getTblPrgameInsDoWK = ""
        Dim keyItmArgsWork = ""
        Dim insDoKeyItmArgsWk = ""
        Dim A02_14_03_prmCommentsWk = ""
        A02_18_prmCommentKeyItmsWK = ""
        A02_19_ReqPrmKeyItmsWK = ""
        A02_22_updateArgsWK = ""
        OtherCopyPropertiesFromFormWK = ""
        A02_29_JoinC_ItmsWK = ""
        Dim BigIntColSu = 0
        A02_30_wheresWK = ""
        A02_31_ArgLstsWK = ""

        ' The four pkDir values do not depend on the row, so they are computed once and reused for
        ' every image/file item.
        Dim ins_doWk = pkDir作成("ins_do")
        Dim upd_doWk = pkDir作成("upd_do")
        Dim updList_doWk = pkDir作成("updList_do")
        Dim del_doWk = pkDir作成("del_do")

        i = cont項目開始行
        Do While Cells(i, cont項目名ID列) <> ""


            ' Each item adds ` "<name>",`. After trimming, two items a and b give `"a", "b"`.
            sortItemNamesWK = sortItemNamesWK & " """ & キャメル変換(Cells(i, cont項目名ID列), False) & ""","

            '  DbElementsWork()の初期化
            ReDim DbElementsWork(100, 2)
            DbElementsWork(1, 1) = "■{prg_name}■"
            DbElementsWork(1, 2) = キャメル変換(Cells(cont当テーブルID行, cont当テーブルID列), False)
            DbElementsWork(2, 1) = "■{Prg_name}■"
            DbElementsWork(2, 2) = キャメル変換(Cells(cont当テーブルID行, cont当テーブルID列), True)

            DbElementsWork(3, 1) = "■{KeyItm}■"
            DbElementsWork(3, 2) = キャメル変換(Cells(i, cont項目名ID列), True)


            DbElementsWork(4, 1) = "■{keyItm}■"
            DbElementsWork(4, 2) = キャメル変換(Cells(i, cont項目名ID列), False)

            ' The key length defaults to "20". When the attribute contains "(" after its first
            ' character, 属性の桁数算出 supplies the length instead.
            DbElementsWork(5, 1) = "■{KeyItmLen}■"
            DbElementsWork(5, 2) = "20"
            If InStr(Trim(UCase(Cells(i, cont属性列))), "(") > 1 Then
                DbElementsWork(5, 2) = 属性の桁数算出(i)
            End If


            ' The A02_03 test limits this block to the first sequence row. Unlike the PK scan in
            ' the other Sub, this block does not require the row to be a PK.
            If Cells(i, cont項目チェック内容列) <> "" And A02_03_AutowiredSeqWK = "" And Left(Cells(i, cont項目チェック内容列), 5) = "シーケンス" Then

                ' These three templates are rendered before rows 6–9 are set below, so they see
                ' only rows 1–5 (names and KeyItmLen).
                A02_02_PKeySeqLenWK = hinagataグループ名指定のhinagata変換(hinagataController, "02_02_PKeySeqLen部品.txt", DbElementsWork)

                A02_03_AutowiredSeqWK = hinagataグループ名指定のhinagata変換(hinagataController, "02_03_AutowiredSeq部品.txt", DbElementsWork)

                ' 02_13_01_SeqKeyItm部品.txt

                If 属性がBIGINT(i) Then
                    A02_13_01_SeqKeyItmWK = hinagataグループ名指定のhinagata変換(hinagataController, "02_13_03_SeqKeyItmLong部品.txt", DbElementsWork)
                Else
                    A02_13_01_SeqKeyItmWK = hinagataグループ名指定のhinagata変換(hinagataController, "02_13_01_SeqKeyItm部品.txt", DbElementsWork)
                End If

                ' Rows 6–9 describe the sequence format. They hold the date-part length, the count
                ' of leading characters before the number, whether a letter prefix exists, and the
                ' digits left for the number (KeyItmLen minus the leading count). For example,
                ' "シーケンス(A+yyyymmdd+数字)" with length 20 gives 8, 9, あり and 11.
                DbElementsWork(6, 1) = "■{keyItmYymmddLen}■"
                DbElementsWork(7, 1) = "■{KeyItmStartMojiSu}■"
                DbElementsWork(8, 1) = "■{KeyItmstartMoji}■"
                DbElementsWork(9, 1) = "■{KeyItmlastNum}■"
                If Cells(i, cont項目チェック内容列) = "シーケンス(A+yymmdd+数字)" Then
                    DbElementsWork(6, 2) = "6"
                    DbElementsWork(7, 2) = "7"
                    DbElementsWork(8, 2) = "あり"
                    ' CInt needs row 5 to be numeric. With the default "20" this gives 13.
                    DbElementsWork(9, 2) = CInt(DbElementsWork(5, 2)) - 7

                ElseIf Cells(i, cont項目チェック内容列) = "シーケンス(A+yyyymmdd+数字)" Then
                    DbElementsWork(6, 2) = "8"
                    DbElementsWork(7, 2) = "9"
                    DbElementsWork(8, 2) = "あり"
                    DbElementsWork(9, 2) = CInt(DbElementsWork(5, 2)) - 9
                ElseIf Cells(i, cont項目チェック内容列) = "シーケンス(yyyymmdd+数字)" Then
                    DbElementsWork(6, 2) = "8"
                    DbElementsWork(7, 2) = "8"
                    DbElementsWork(8, 2) = "なし"
                    DbElementsWork(9, 2) = CInt(DbElementsWork(5, 2)) - 8

                ElseIf Cells(i, cont項目チェック内容列) = "シーケンス(yymmdd+数字)" Then
                    DbElementsWork(6, 2) = "6"
                    DbElementsWork(7, 2) = "6"
                    DbElementsWork(8, 2) = "なし"
                    DbElementsWork(9, 2) = CInt(DbElementsWork(5, 2)) - 6

                ElseIf Cells(i, cont項目チェック内容列) = "シーケンス(A+数字)" Then
                    DbElementsWork(6, 2) = "0"
                    DbElementsWork(7, 2) = "1"
                    DbElementsWork(8, 2) = "あり"
                    DbElementsWork(9, 2) = CInt(DbElementsWork(5, 2)) - 1

                ElseIf Cells(i, cont項目チェック内容列) = "シーケンス(テーブル内SEQ数字)" Then
                    DbElementsWork(6, 2) = "0"
                    DbElementsWork(7, 2) = "0"
                    DbElementsWork(8, 2) = "なし"
                    ' The table-internal form has no prefix, so the whole key length is numeric:
                    ' 20 stays 20.
                    DbElementsWork(9, 2) = CInt(DbElementsWork(5, 2)) - 0
                End If
                ' 02_13_02_getKeyItmSeq部品.txt
                If 属性がBIGINT(i) Then
                    A02_13_getKeyItmSeqWK = hinagataグループ名指定のhinagata変換(hinagataController, "02_13_04_getKeyItmSeqLong部品.txt", DbElementsWork)
                Else
                    A02_13_getKeyItmSeqWK = hinagataグループ名指定のhinagata変換(hinagataController, "02_13_02_getKeyItmSeq部品.txt", DbElementsWork)
                End If


            End If

            ' Rows 6 and 7 are reused for the item names from here on, replacing the sequence
            ' values for every later template of this row.
            DbElementsWork(6, 1) = "■{Item_name}■"
            DbElementsWork(6, 2) = キャメル変換(Cells(i, cont項目名ID列), True)

            DbElementsWork(7, 1) = "■{item_name}■"
            DbElementsWork(7, 2) = キャメル変換(Cells(i, cont項目名ID列), False)

            ' Non-PK data items are handled here, excluding the 登録日時/更新日時 columns. PK rows go to
            ' the ElseIf branch. A non-PK 登録日時/更新日時 row matches neither branch and contributes
            ' only to the list-item and search pieces below.
            If Trim(Cells(i, contPK列)) = "" And Cells(i, cont項目名日本語列) <> "登録日時" And Cells(i, cont項目名日本語列) <> "更新日時" Then

                ' Check contents starting with 画像 or ファイル use the image/file upload templates; all
                ' others use the plain ones.
                If Left(Cells(i, cont項目チェック内容列), Len("画像")) = "画像" Or Left(Cells(i, cont項目チェック内容列), Len("ファイル")) = "ファイル" Then
                    A02_12_JoinC_UploadItemsWK = 先頭以外に改行付加(A02_12_JoinC_UploadItemsWK) & hinagataグループ名指定のhinagata変換(hinagataController, "02_12_02_JoinC_UploadItemImageFile部品.txt", DbElementsWork)
                    A02_49_JoinC_UploadItemsWK = 先頭以外に改行付加(A02_49_JoinC_UploadItemsWK) & hinagataグループ名指定のhinagata変換(hinagataController, "02_49_02_JoinC_UploadItemImageFile部品.txt", DbElementsWork)
                Else

                    A02_12_JoinC_UploadItemsWK = 先頭以外に改行付加(A02_12_JoinC_UploadItemsWK) & hinagataグループ名指定のhinagata変換(hinagataController, "02_12_01_JoinC_UploadItem部品.txt", DbElementsWork)
                    A02_49_JoinC_UploadItemsWK = 先頭以外に改行付加(A02_49_JoinC_UploadItemsWK) & hinagataグループ名指定のhinagata変換(hinagataController, "02_49_01_JoinC_UploadItem部品.txt", DbElementsWork)
                End If

                ' Attribute type selects the register-argument template (Long form for BIGINT).
                ' The update argument adds ` <prg>JoinCForm.get<Item>(),`, which is trimmed after
                ' the loop.
                If 属性がBIGINT(i) Then
                    registerArgsWk = registerArgsWk & hinagataグループ名指定のhinagata変換(hinagataController, "02_14_04_Args部品.txt", DbElementsWork)
                    updateArgsWk = updateArgsWk & 文字列変換(" ■{prg_name}■JoinCForm.get■{Item_name}■(),", DbElementsWork)
                Else
                    registerArgsWk = registerArgsWk & hinagataグループ名指定のhinagata変換(hinagataController, "02_14_02_Args部品.txt", DbElementsWork)
                    updateArgsWk = updateArgsWk & 文字列変換(" ■{prg_name}■JoinCForm.get■{Item_name}■(),", DbElementsWork)
                End If


                ' One password-generation piece is appended for each row whose check content is
                ' exactly 自動作成パスワード.
                If Cells(i, cont項目チェック内容列) = "自動作成パスワード" Then
                    A02_40_JoinC_makePasswordWk = 先頭以外に改行付加(A02_40_JoinC_makePasswordWk) & hinagataグループ名指定のhinagata変換(hinagataController, "02_40_JoinC_makePassword部品.txt", DbElementsWork)
                End If


                ' These five outputs are assigned rather than appended, so with several image/file
                ' items the last one decides them. The 4/5/8/9 pieces below accumulate one entry
                ' per item.
                If Left(Cells(i, cont項目チェック内容列), Len("画像")) = "画像" Or Left(Cells(i, cont項目チェック内容列), Len("ファイル")) = "ファイル" Then
                    inslist_NASHIMOARI1Wk = New String(vbTab, 2) & "List<String> inslist = new ArrayList<String>();"
                    inslist_NASHIMOARI2Wk = ", inslist"
                    A02_41_inslist_NASHIMOARI3Wk = hinagataグループ名指定のhinagata変換(hinagataController, "02_41_inslist_NASHIMOARI3部品.txt", DbElementsWork)
                    A02_44_inslist_NASHIMOARI6Wk = hinagataグループ名指定のhinagata変換(hinagataController, "02_44_inslist_NASHIMOARI6部品.txt", DbElementsWork)
                    A02_45_inslist_NASHIMOARI7Wk = hinagataグループ名指定のhinagata変換(hinagataController, "02_45_inslist_NASHIMOARI7部品.txt", DbElementsWork)


                    ' The table is rebuilt per item, giving the image/file templates both item
                    ' names and the four pkDir values.
                    ReDim whereArgsCsvs(100, 2)

                    whereArgsCsvs(1, 1) = "■{prg_name}■"
                    whereArgsCsvs(1, 2) = キャメル変換(Cells(cont当テーブルID行, cont当テーブルID列), False)
                    whereArgsCsvs(2, 1) = "■{Prg_name}■"
                    whereArgsCsvs(2, 2) = キャメル変換(Cells(cont当テーブルID行, cont当テーブルID列), True)

                    whereArgsCsvs(3, 1) = "■{Item_name}■"
                    whereArgsCsvs(3, 2) = キャメル変換(Cells(i, cont項目名ID列), True)
                    whereArgsCsvs(4, 1) = "■{item_name}■"
                    whereArgsCsvs(4, 2) = キャメル変換(Cells(i, cont項目名ID列), False)

                    whereArgsCsvs(5, 1) = "■{pkDirIns_do}■"
                    whereArgsCsvs(5, 2) = ins_doWk
                    whereArgsCsvs(6, 1) = "■{pkDirUpd_do}■"
                    whereArgsCsvs(6, 2) = upd_doWk
                    whereArgsCsvs(7, 1) = "■{pkDirUpdList_do}■"
                    whereArgsCsvs(7, 2) = updList_doWk
                    whereArgsCsvs(8, 1) = "■{pkDirDel_do}■"
                    whereArgsCsvs(8, 2) = del_doWk

                    ins_nashimoari4sWk = 先頭以外に改行付加(ins_nashimoari4sWk) & hinagataグループ名指定のhinagata変換(hinagataController, "02_42_01_inslist_NASHIMOARI4部品.txt", whereArgsCsvs)

                    ins_nashimoari5sWk = 先頭以外に改行付加(ins_nashimoari5sWk) & hinagataグループ名指定のhinagata変換(hinagataController, "02_43_01_inslist_NASHIMOARI5部品.txt", whereArgsCsvs)

                    ins_NASHIMOARI8sWk = 先頭以外に改行付加(ins_NASHIMOARI8sWk) & hinagataグループ名指定のhinagata変換(hinagataController, "02_46_01_inslist_NASHIMOARI8部品.txt", whereArgsCsvs)
                    ins_NASHIMOARI9sWk = 先頭以外に改行付加(ins_NASHIMOARI9sWk) & hinagataグループ名指定のhinagata変換(hinagataController, "02_47_01_inslist_NASHIMOARI9部品.txt", whereArgsCsvs)

                End If

            ElseIf Trim(Cells(i, contPK列)) <> "" Then
                Dim PPK_flgWk = False
                ' If this PK equals a child join key, the matching parent key at the same index is
                ' used. The loop stops at the first match.
                For chkJoinTblSu = 0 To UBound(childMatchKeyAryWk)
                    If childMatchKeyAryWk(chkJoinTblSu) = Trim(LCase(Cells(i, cont項目名ID列))) Then
                        ' Rows 8 and 9 carry the parent table and parent key names into the PPK
                        ' upload templates. Row 8 is reused further down for other placeholders.
                        DbElementsWork(8, 1) = "■{parent_Prg_name}■"
                        DbElementsWork(8, 2) = キャメル変換(Public_Joinテーブルマップ.Item("親テーブル"), False)
                        DbElementsWork(9, 1) = "■{Parent_Item_name}■"
                        DbElementsWork(9, 2) = キャメル変換(parentMatchKeyAryWk(chkJoinTblSu), True)
                        A02_49_JoinC_UploadItemsWK = 先頭以外に改行付加(A02_49_JoinC_UploadItemsWK) & hinagataグループ名指定のhinagata変換(hinagataController, "02_49_03_JoinC_UploadItem部品.txt", DbElementsWork)

                        A02_12_JoinC_UploadItemsWK = 先頭以外に改行付加(A02_12_JoinC_UploadItemsWK) & hinagataグループ名指定のhinagata変換(hinagataController, "02_12_01_JoinC_UploadItemPPK部品.txt", DbElementsWork)

                        PPK_flgWk = True
                        Exit For
                    End If
                Next chkJoinTblSu
                ' A PK that is not a join key still gets the plain 02_49 upload line.
                If PPK_flgWk = False Then
                    A02_49_JoinC_UploadItemsWK = 先頭以外に改行付加(A02_49_JoinC_UploadItemsWK) & hinagataグループ名指定のhinagata変換(hinagataController, "02_49_01_JoinC_UploadItem部品.txt", DbElementsWork)
                End If

                ' The Len ≥ 5 test matches the five characters taken by Left, so only values that
                ' start with "シーケンス" pass.
                If Cells(i, cont項目チェック内容列) <> "" And Len(Cells(i, cont項目チェック内容列)) >= 5 And Left(Cells(i, cont項目チェック内容列), 5) = "シーケンス" Then


                    If 属性がBIGINT(i) Then
                        ' A sequence key uses the same ArgsKeyItm template in all three argument
                        ' lists. The register list gets a space before each key argument.
                        registerArgsWk = registerArgsWk & " " & hinagataグループ名指定のhinagata変換(hinagataController, "02_14_05_ArgsKeyItm部品.txt", DbElementsWork)
                        keyItmArgsWork = keyItmArgsWork & hinagataグループ名指定のhinagata変換(hinagataController, "02_14_05_ArgsKeyItm部品.txt", DbElementsWork)
                        insDoKeyItmArgsWk = insDoKeyItmArgsWk & hinagataグループ名指定のhinagata変換(hinagataController, "02_14_05_ArgsKeyItm部品.txt", DbElementsWork)
                    Else
                        registerArgsWk = registerArgsWk & " " & hinagataグループ名指定のhinagata変換(hinagataController, "02_14_01_ArgsKeyItm部品.txt", DbElementsWork)
                        keyItmArgsWork = keyItmArgsWork & hinagataグループ名指定のhinagata変換(hinagataController, "02_14_01_ArgsKeyItm部品.txt", DbElementsWork)
                        insDoKeyItmArgsWk = insDoKeyItmArgsWk & hinagataグループ名指定のhinagata変換(hinagataController, "02_14_01_ArgsKeyItm部品.txt", DbElementsWork)
                    End If

                Else

                    ' For a non-sequence PK, the plain 02_12 upload line is added unless the PPK
                    ' line was already added above, so each PK contributes at most one 02_12
                    ' entry.
                    If PPK_flgWk = False Then
                        A02_12_JoinC_UploadItemsWK = 先頭以外に改行付加(A02_12_JoinC_UploadItemsWK) & hinagataグループ名指定のhinagata変換(hinagataController, "02_12_01_JoinC_UploadItem部品.txt", DbElementsWork)
                    End If
                    If 属性がBIGINT(i) Then
                        ' Register and insert-do lists use the ordinary Args template, while the
                        ' key-argument list uses ArgsKeyItm. The key-argument list therefore has a
                        ' different form from the other two for the same PK.
                        registerArgsWk = registerArgsWk & " " & hinagataグループ名指定のhinagata変換(hinagataController, "02_14_04_Args部品.txt", DbElementsWork)
                        keyItmArgsWork = keyItmArgsWork & hinagataグループ名指定のhinagata変換(hinagataController, "02_14_05_ArgsKeyItm部品.txt", DbElementsWork)
                        insDoKeyItmArgsWk = insDoKeyItmArgsWk & hinagataグループ名指定のhinagata変換(hinagataController, "02_14_04_Args部品.txt", DbElementsWork)

                    Else
                        registerArgsWk = registerArgsWk & " " & hinagataグループ名指定のhinagata変換(hinagataController, "02_14_02_Args部品.txt", DbElementsWork)
                        keyItmArgsWork = keyItmArgsWork & hinagataグループ名指定のhinagata変換(hinagataController, "02_14_01_ArgsKeyItm部品.txt", DbElementsWork)
                        insDoKeyItmArgsWk = insDoKeyItmArgsWk & hinagataグループ名指定のhinagata変換(hinagataController, "02_14_02_Args部品.txt", DbElementsWork)

                    End If
                End If

                If 属性がBIGINT(i) Then
                    updateArgsWk = updateArgsWk & 文字列変換(" ■{prg_name}■JoinCForm.get■{Item_name}■(),", DbElementsWork)
                Else
                    updateArgsWk = updateArgsWk & 文字列変換(" ■{prg_name}■JoinCForm.get■{Item_name}■(),", DbElementsWork)
                End If
                ' The log comment grows in step with the key-argument lists, which is why it is
                ' trimmed under the same length test after the loop.
                A02_14_03_prmCommentsWk = A02_14_03_prmCommentsWk & hinagataグループ名指定のhinagata変換(hinagataController, "02_14_03_ArgsItmLog部品.txt", DbElementsWork)
                A02_18_prmCommentKeyItmsWK = 先頭以外に改行付加(A02_18_prmCommentKeyItmsWK) & hinagataグループ名指定のhinagata変換(hinagataController, "02_18_01_prmCommentKeyItm部品.txt", DbElementsWork)

                ' Row 8 now switches from the parent table name to the Java type word used by the
                ' request-parameter template.
                DbElementsWork(8, 1) = "■{StringOrLong}■"
                If 属性がBIGINT(i) Then
                    DbElementsWork(8, 2) = "Long"
                Else
                    DbElementsWork(8, 2) = "String"
                End If

                ' 02_19_01_ReqPrmKeyItm部品
                A02_19_ReqPrmKeyItmsWK = 先頭以外に改行付加(A02_19_ReqPrmKeyItmsWK) & hinagataグループ名指定のhinagata変換(hinagataController, "02_19_01_ReqPrmKeyItm部品.txt", DbElementsWork)

                ' Only the first PK row reached is kept, and only if the caller passed an empty
                ' value.
                If keyItmFirstWK = "" Then
                    keyItmFirstWK = 文字列変換("■{item_name}■", DbElementsWork)
                End If
                ' キーアイテム値　登録メッセージ用 
                KeyItmValuesForMsgWK = KeyItmValuesForMsgWK & 文字列変換("""『■{item_name}■』=""" + " + " + "■{item_name}■" + " + "","" + ", DbElementsWork)

                ' Same form, with the value taken from `<prg>JoinCForm.get<Item>()` instead of the
                ' bare name.
                KeyItmValuesForUpdMsgWK = KeyItmValuesForUpdMsgWK & 文字列変換("""『■{item_name}■』=""" + " + " + "■{prg_name}■JoinCForm.get■{Item_name}■()" + " + "","" + ", DbElementsWork)

            End If
            ' Each row adds one list-item line. For 登録日時/更新日時 that line is a literal `null,`
            ' indented by five tabs instead of a template.
            If Cells(i, cont項目名日本語列) <> "登録日時" And Cells(i, cont項目名日本語列) <> "更新日時" Then
                If 属性がBIGINT(i) Then
                    A02_29_JoinC_ItmsWK = 先頭以外に改行付加(A02_29_JoinC_ItmsWK) & hinagataグループ名指定のhinagata変換(hinagataController, "02_29_01_JoinC_Itm部品.txt", DbElementsWork)
                Else
                    A02_29_JoinC_ItmsWK = 先頭以外に改行付加(A02_29_JoinC_ItmsWK) & hinagataグループ名指定のhinagata変換(hinagataController, "02_29_JoinC_Itm部品.txt", DbElementsWork)
                End If
            Else
                A02_29_JoinC_ItmsWK = 先頭以外に改行付加(A02_29_JoinC_ItmsWK) & vbTab & vbTab & vbTab & vbTab & vbTab & "null,"
            End If

            ' Counts rows whose code-value cell has exactly four dot-separated parts (three dots).
            ' That count decides how many extra `null,` values are appended after the loop.
            If Cells(i, contコード値指定列) <> "" Then
                If UBound(Split(Cells(i, contコード値指定列), ".")) = 3 Then
                    BigIntColSu = BigIntColSu + 1
                End If
            End If

            ' Row 8 is reused again for the table short name, and row 9 for the comparison
            ' operator used by the where templates.
            DbElementsWork(8, 1) = "■{tblRyakusho}■"
            DbElementsWork(8, 2) = Trim(LCase(Cells(cont当テーブル略名行, cont当テーブル略名列)))
            DbElementsWork(9, 1) = "■{EquOrLike}■"
            DbElementsWork(9, 2) = ""
            ' 完全一致 gives "=". A check content starting with 検索チェックボックス uses the checkbox
            ' where/argument pair; otherwise the argument template depends on whether the
            ' attribute starts with BIGINT.
            If Cells(i, cont検索項目一致条件) = "完全一致" Then
                DbElementsWork(9, 2) = "="
                If Left(Cells(i, cont項目チェック内容列), Len("検索チェックボックス")) = "検索チェックボックス" Then
                    A02_30_wheresWK = 先頭以外に改行付加(A02_30_wheresWK) & hinagataグループ名指定のhinagata変換(hinagataController, "02_30_04_whereItm検索チェックボックス部品.txt", DbElementsWork)
                    A02_31_ArgLstsWK = 先頭以外に改行付加(A02_31_ArgLstsWK) & hinagataグループ名指定のhinagata変換(hinagataController, "02_31_04_ArgLstForWhere検索チェックボックス部品.txt", DbElementsWork)
                Else
                    A02_30_wheresWK = 先頭以外に改行付加(A02_30_wheresWK) & hinagataグループ名指定のhinagata変換(hinagataController, "02_30_01_whereItm部品.txt", DbElementsWork)
                    If Left(Trim(UCase(Cells(i, cont属性列))), 6) = "BIGINT" Then
                        A02_31_ArgLstsWK = 先頭以外に改行付加(A02_31_ArgLstsWK) & hinagataグループ名指定のhinagata変換(hinagataController, "02_31_05_ArgLstForWhere検索Long部品.txt", DbElementsWork)
                    Else
                        A02_31_ArgLstsWK = 先頭以外に改行付加(A02_31_ArgLstsWK) & hinagataグループ名指定のhinagata変換(hinagataController, "02_31_01_ArgLstForWhere部品.txt", DbElementsWork)
                    End If
                End If
            ElseIf Cells(i, cont検索項目一致条件) = "前方一致" Then
                DbElementsWork(9, 2) = "like"
                A02_30_wheresWK = 先頭以外に改行付加(A02_30_wheresWK) & hinagataグループ名指定のhinagata変換(hinagataController, "02_30_01_whereItm部品.txt", DbElementsWork)
                A02_31_ArgLstsWK = 先頭以外に改行付加(A02_31_ArgLstsWK) & hinagataグループ名指定のhinagata変換(hinagataController, "02_31_01_ArgLstForWhereLike部品.txt", DbElementsWork)

            ElseIf Cells(i, cont検索項目一致条件) = "FromTo" Then

                If Cells(i, cont項目チェック内容列) = "タイムスタンプ" Then
                    A02_30_wheresWK = 先頭以外に改行付加(A02_30_wheresWK) & hinagataグループ名指定のhinagata変換(hinagataController, "02_30_02_whereEditDateFromTo部品.txt", DbElementsWork)
                    A02_31_ArgLstsWK = 先頭以外に改行付加(A02_31_ArgLstsWK) & hinagataグループ名指定のhinagata変換(hinagataController, "02_31_02_ArgLstDateFromToForWhere部品.txt", DbElementsWork)
                Else
                    A02_30_wheresWK = 先頭以外に改行付加(A02_30_wheresWK) & hinagataグループ名指定のhinagata変換(hinagataController, "02_30_03_whereFromToItm部品.txt", DbElementsWork)
                    A02_31_ArgLstsWK = 先頭以外に改行付加(A02_31_ArgLstsWK) & hinagataグループ名指定のhinagata変換(hinagataController, "02_31_03_ArgLstForWhereFromTo部品.txt", DbElementsWork)

                End If

            End If

            i = i + 1
        Loop

        ' Only the last character is dropped, with no leading trim. This removes the separator the
        ' last upload template left at the end.
        If Len(A02_12_JoinC_UploadItemsWK) > 1 Then
            A02_12_JoinC_UploadItemsWK = Left(A02_12_JoinC_UploadItemsWK, Len(A02_12_JoinC_UploadItemsWK) - 1)
        End If


        ' The trailing comma and the leading space are removed, as with the other argument lists.
        If Len(registerArgsWk) > 1 Then
            registerArgsWk = Left(registerArgsWk, Len(registerArgsWk) - 1)
            registerArgsWk = Mid(registerArgsWk, 2)
        End If


        ' After the loop DbElementsWork still holds the last item row's rows 1–9. Rows 10–13 are
        ' added on top, so the templates below also see that last row's values.
        DbElementsWork(10, 1) = "■{registerArgs}■"
        DbElementsWork(10, 2) = registerArgsWk
        A02_14_00_registerArgsWK = hinagataグループ名指定のhinagata変換(hinagataController, "02_14_00_registerArgs部品.txt", DbElementsWork)
        ' All three lists are trimmed under the key-argument test because they are filled together
        ' for every PK row. With no PK rows all three stay empty.
        If Len(keyItmArgsWork) > 1 Then
            keyItmArgsWork = Left(keyItmArgsWork, Len(keyItmArgsWork) - 1)
            keyItmArgsWork = Mid(keyItmArgsWork, 2)

            insDoKeyItmArgsWk = Left(insDoKeyItmArgsWk, Len(insDoKeyItmArgsWk) - 1)
            insDoKeyItmArgsWk = Mid(insDoKeyItmArgsWk, 2)
            A02_14_03_prmCommentsWk = Left(A02_14_03_prmCommentsWk, Len(A02_14_03_prmCommentsWk) - 1)
            A02_14_03_prmCommentsWk = Mid(A02_14_03_prmCommentsWk, 2)

        End If
        ' Row 11 first carries the insert-do key arguments for the InsDo template, and is switched
        ' to the plain key arguments afterwards.
        DbElementsWork(11, 1) = "■{keyItmArgs}■"
        DbElementsWork(11, 2) = insDoKeyItmArgsWk
        DbElementsWork(12, 1) = "■{logForkeyItmArgs}■"
        DbElementsWork(12, 2) = A02_14_03_prmCommentsWk
        A02_15_getTblPrgameInsDoWK = hinagataグループ名指定のhinagata変換(hinagataController, "02_15_getTblPrgameInsDo部品.txt", DbElementsWork)

        ' The trim removes the final ` + "," + `, which is exactly nine characters. The length
        ' test leaves an empty value untouched.
        If Len(KeyItmValuesForMsgWK) > 9 Then
            KeyItmValuesForMsgWK = Left(KeyItmValuesForMsgWK, Len(KeyItmValuesForMsgWK) - 9)
        End If
        ' Row 11 now holds the plain key-argument list, with the message values in row 13, for the
        ' ordinary table-name template.
        DbElementsWork(11, 1) = "■{keyItmArgs}■"
        DbElementsWork(11, 2) = keyItmArgsWork
        DbElementsWork(13, 1) = "■{KeyItmValuesForMsg}■"
        DbElementsWork(13, 2) = KeyItmValuesForMsgWK
        A02_15_getTblPrgameWK = hinagataグループ名指定のhinagata変換(hinagataController, "02_15_getTblPrgame部品.txt", DbElementsWork)


        ' The trailing comma and the leading space are removed. For items A and B this gives
        ' `<prg>JoinCForm.getA(), <prg>JoinCForm.getB()`.
        If Len(updateArgsWk) > 1 Then
            updateArgsWk = Left(updateArgsWk, Len(updateArgsWk) - 1)
            updateArgsWk = Mid(updateArgsWk, 2)
        End If
        ' Row 13 is overwritten with the update arguments, replacing the message values for the
        ' templates that follow.
        DbElementsWork(13, 1) = "■{updateArgs}■"
        DbElementsWork(13, 2) = updateArgsWk
        ' A02_22 was cleared at the start, so this yields a single rendered piece.
        A02_22_updateArgsWK = 先頭以外に改行付加(A02_22_updateArgsWK) & hinagataグループ名指定のhinagata変換(hinagataController, "02_22_updateArgs部品.txt", DbElementsWork)

        ' Appends one extra line of five tabs followed by one `null,` per counted dotted code
        ' value. For example, a count of 2 adds `null,null,`.
        If BigIntColSu > 0 Then

            A02_29_JoinC_ItmsWK = 先頭以外に改行付加(A02_29_JoinC_ItmsWK) & vbTab & vbTab & vbTab & vbTab & vbTab
            For i = 1 To BigIntColSu
                A02_29_JoinC_ItmsWK = A02_29_JoinC_ItmsWK & "null,"
            Next i
        End If
        ' Drops the trailing comma of the final list item.
        If Len(A02_29_JoinC_ItmsWK) > 1 Then
            A02_29_JoinC_ItmsWK = Left(A02_29_JoinC_ItmsWK, Len(A02_29_JoinC_ItmsWK) - 1)
        End If


        If Len(sortItemNamesWK) > 1 Then
            sortItemNamesWK = Left(sortItemNamesWK, Len(sortItemNamesWK) - 1)
            sortItemNamesWK = Mid(sortItemNamesWK, 2)
        End If

        ' Same 9-character trim as the insert message.
        If Len(KeyItmValuesForUpdMsgWK) > 9 Then
            KeyItmValuesForUpdMsgWK = Left(KeyItmValuesForUpdMsgWK, Len(KeyItmValuesForUpdMsgWK) - 9)
        End If

        ' The ByRef outputs receive the trimmed plain key arguments and log comments. A02_47 below
        ' reads the key-argument output after this assignment.
        keyItmArgsWK = keyItmArgsWork
        logForkeyItmArgsWK = A02_14_03_prmCommentsWk

        tblRyakushoWK = Trim(LCase(Cells(cont当テーブル略名行, cont当テーブル略名列)))

        ' Both PK-check templates render with the final table: key arguments in row 11, log
        ' comments in row 12 and update arguments in row 13.
        A02_36_checkPkForUpdList_doWk = hinagataグループ名指定のhinagata変換(hinagataController, "02_36_checkPkForUpdList_do部品.txt", DbElementsWork)

        A02_39_checkPkForUpd_doWk = hinagataグループ名指定のhinagata変換(hinagataController, "02_39_checkPkForUpd_do部品.txt", DbElementsWork)
        ' One element-name line is rendered per key of テーブル内通常Element項目名達マップ. The lines are joined
        ' with no separator.
        For Each EleName In テーブル内通常Element項目名達マップ
            ReDim DbElementsWork(2, 2)
            DbElementsWork(1, 1) = "■{prg_name}■"
            DbElementsWork(1, 2) = キャメル変換(Cells(cont当テーブルID行, cont当テーブルID列), False)
            DbElementsWork(2, 1) = "■{Item}■"
            DbElementsWork(2, 2) = EleName

            A02_37_EleNameWk = A02_37_EleNameWk & hinagataグループ名指定のhinagata変換(hinagataController, "02_37_EleName部品.txt", DbElementsWork)
        Next
        ' A fresh table keeps earlier rows out of the wrapper templates below.
        ReDim DbElementsWork(100, 2)

        ' Each wrapper is rendered only if at least one image/file item produced entries;
        ' otherwise the output keeps the caller's value.
        If ins_nashimoari4sWk <> "" Then
            DbElementsWork(1, 1) = "■{02_42_01_inslist_NASHIMOARI4}■"
            DbElementsWork(1, 2) = ins_nashimoari4sWk
            A02_42_inslist_NASHIMOARI4sWk = hinagataグループ名指定のhinagata変換(hinagataController, "02_42_inslist_NASHIMOARI4s部品.txt", DbElementsWork)
        End If
        If ins_nashimoari5sWk <> "" Then
            DbElementsWork(1, 1) = "■{02_43_01_inslist_NASHIMOARI5}■"
            DbElementsWork(1, 2) = ins_nashimoari5sWk
            A02_43_inslist_NASHIMOARI5sWk = hinagataグループ名指定のhinagata変換(hinagataController, "02_43_inslist_NASHIMOARI5s部品.txt", DbElementsWork)

        End If
        If ins_NASHIMOARI8sWk <> "" Then
            DbElementsWork(1, 1) = "■{02_46_01_inslist_NASHIMOARI8}■"
            DbElementsWork(1, 2) = ins_NASHIMOARI8sWk
            A02_46_inslist_NASHIMOARI8sWk = hinagataグループ名指定のhinagata変換(hinagataController, "02_46_inslist_NASHIMOARI8s部品.txt", DbElementsWork)
        End If
        ' The NASHIMOARI9 wrapper also needs the table name, the final key arguments and the
        ' trimmed insert message, so those are added to the table.
        If ins_NASHIMOARI9sWk <> "" Then
            DbElementsWork(1, 1) = "■{02_47_01_inslist_NASHIMOARI9}■"
            DbElementsWork(1, 2) = ins_NASHIMOARI9sWk
            DbElementsWork(2, 1) = "■{prg_name}■"
            DbElementsWork(2, 2) = キャメル変換(Cells(cont当テーブルID行, cont当テーブルID列), False)
            DbElementsWork(3, 1) = "■{keyItmArgs}■"
            DbElementsWork(3, 2) = keyItmArgsWK
            DbElementsWork(4, 1) = "■{KeyItmValuesForMsg}■"
            DbElementsWork(4, 2) = KeyItmValuesForMsgWK
            A02_47_inslist_NASHIMOARI9sWk = hinagataグループ名指定のhinagata変換(hinagataController, "02_47_inslist_NASHIMOARI9s部品.txt", DbElementsWork)
        End If

    End Sub
End Class
