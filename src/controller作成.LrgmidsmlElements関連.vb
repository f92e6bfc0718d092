' Builds controller code fragments for one table by expanding template parts with a two-column
' placeholder table, and returns the resulting text through the ByRef arguments. A first pass
' walks each category entry of テーブル内DbElement達マップ. It appends large, middle and small level
' fragments and registers package entity parts in the shared DbElementPackageEntitysMap. A second
' pass scans the sheet's item rows for primary key ordinals and sequence checks, sets
' Public_PK_シーケンス有無 and builds the key-check fragments. A last step expands the method-level
' templates, some of which embed the text gathered in the first pass, so the passes must run in
' this order.
Partial Public Class controller作成

    ''' <summary>
    ''' Outputs named A02 are cleared first and grow with each category entry. Outputs named B02,
    ''' plus A02_33 and A02_35, are cleared only after the key scan and filled near the end. 親子フラグ
    ''' True selects the JoinP template variants and turns on child-key filtering of package
    ''' entities. B02_10_02_I_PLUSWk and the two ListUpdSub outputs are not cleared here, so when
    ''' their branch is skipped they keep whatever the caller passed in.
    ''' </summary>
    Private Sub LrgmidsmlElements関連作成ForTblController(ByRef A02_01_00_LrgMidSmlPackageEntitysWK, ByRef B02_04_AutowiredDbElementsWk, ByRef B02_05_GetDbEleAryFirstWk, ByRef A02_06_GetDbEleArysWk, ByRef B02_07_GetDbEleAryFormSetWk, ByRef B02_08_checkAndEditLrgmidsmlForWk, ByRef B02_09_checkAndEditLrgmidsmlForWk, ByRef B02_10_int_IWk, ByRef B02_10_02_I_PLUSWk, ByRef B02_11_checkAndEditLrgmidsmlForWk, ByRef B02_16_checkAndEditLrgmidsmlForMethodWk, ByRef B02_17_00_checkAndEditLrgmidsmlForMethodWk, ByRef A02_17_01_01_00_flgsTrueWk, ByRef A02_17_02_isCheckWk, ByRef A02_17_03_GetDbEleAryskWk, ByRef A02_20_00_LrgMidSmlObjEmptysWK, ByRef B02_21_checkAndEditLrgmidsmlForWk, ByRef B02_23_GetDbEleAryFirstWk, ByRef A02_24_GetDbEleArysWk, ByRef B02_25_GetDbEleAryFormSetWk, ByRef A02_26_02_isCheckWk, ByRef A02_26_03_GetDbEleArysWk, ByRef B02_28_checkAndEditLrgmidsmlForWk, ByRef A02_32_OtherObjNamesCopyToCsvWk, ByRef A02_33_checkPkForInsList_doWk, ByRef A02_35_checkPkForIns_doWk, ByRef A02_34_checkPkForMethodWk, ByRef A02_38_checkPkDupliForInsList_doWk, ByRef B02_10_int_I_ListUpdSubWk, ByRef B02_10_02_I_PLUS_ListUpdSubWk, ByVal 親子フラグ)
        Dim CRow, i, W_LrgMidSmlPkeys, W_LrgMidSmlPkeysForm, keyItmLast, keyItmLastJpn, 子テーブル主キー, 子ALLテーブル主キー
        Dim LrgMidSmlイチラン, W_分類WK, W_DbElement有
        ' W_テーブル主キーマップ holds one category entry's key settings (ids, names, check kinds, 分類WK).
        ' DbElement達 holds that entry's template parts, looked up under the same key.
        Dim W_テーブル主キーマップ As Scripting.Dictionary, DbElement達 As Scripting.Dictionary
        Dim W_PK_シーケンス有, W_I, W_Findflg, W_ALLFindflg
        ' Placeholder table: column 1 holds a ■{...}■ marker and column 2 its replacement, in rows
        ' up to 100. Every expansion call receives the whole table, so a template sees whatever
        ' rows are set at the moment of the call, including rows left over from earlier steps.
        Dim A01_03_01_PackageEntityJoinAllTableObject_A02_02_PackageEntityTable_B01_05_colDef(,) As Object
        ReDim A01_03_01_PackageEntityJoinAllTableObject_A02_02_PackageEntityTable_B01_05_colDef(100, 2)
        '--- Lrg---------------------------------------------------------------------------------ver1.0--start
        A02_01_00_LrgMidSmlPackageEntitysWK = ""
        ' These accumulators are emptied here because every category entry only appends to them.
        ' A02_34 and A02_38 are assigned outright later, so they need no reset.
        A02_06_GetDbEleArysWk = ""
        A02_17_01_01_00_flgsTrueWk = ""
        A02_17_02_isCheckWk = ""
        A02_17_03_GetDbEleAryskWk = ""
        A02_20_00_LrgMidSmlObjEmptysWK = ""
        A02_24_GetDbEleArysWk = ""
        A02_26_02_isCheckWk = ""
        A02_26_03_GetDbEleArysWk = ""
        '--- Lrg---------------------------------------------------------------------------------ver1.0--end
        A02_32_OtherObjNamesCopyToCsvWk = ""

        ' Stays False unless the key scan finds a primary key row whose check content starts with
        ' シーケンス. When True it suppresses the duplicate-key and insert key-check fragments near the
        ' end.
        W_PK_シーケンス有 = False
        '--- 親子(JoinTable) まず子(Jointable)テーブルのキーを調査する。--start2015.05.02
        '--- まず子(Jointable)テーブルのキーを調査する（結果をW_Findflagに格納）。
        If (親子フラグ = True) Then
            子テーブル主キー = Split(Public_Joinテーブルマップ("子テーブル主キー"), ",")
            子ALLテーブル主キー = Split(Public_Joinテーブルマップ("子テーブルALL主キー"), ",")
        End If
        ' Becomes True once any category entry is visited and gates the controller-wide helper
        ' templates at the end. The two child key arrays split above exist only when 親子フラグ is
        ' True, which is why they are read only inside 親子フラグ branches.
        W_DbElement有 = False
        '--- DbElement全体処理
        For Each LrgMidSmlイチラン In テーブル内DbElement達マップ
            ' For Each over a Scripting.Dictionary yields its keys. The same key then indexes
            ' テーブル内DbElement達マップ here and DbElement達マップ below, so both maps must share their keys.
            W_テーブル主キーマップ = テーブル内DbElement達マップ(LrgMidSmlイチラン)
            W_DbElement有 = True
            ' Cleared per entry so that rows set for the previous entry, such as the rows 12 to 19
            ' markers, cannot leak into this entry's expansions.
            ReDim A01_03_01_PackageEntityJoinAllTableObject_A02_02_PackageEntityTable_B01_05_colDef(100, 2)
            A01_03_01_PackageEntityJoinAllTableObject_A02_02_PackageEntityTable_B01_05_colDef(1, 1) = "■{prg_name}■"
            ' Rows 1 and 2 carry the sheet's table ID in the two forms キャメル変換 gives for False and
            ' True. Templates pick whichever case they need through ■{prg_name}■ or ■{Prg_name}■.
            A01_03_01_PackageEntityJoinAllTableObject_A02_02_PackageEntityTable_B01_05_colDef(1, 2) = キャメル変換(Cells(cont当テーブルID行, cont当テーブルID列), False)
            A01_03_01_PackageEntityJoinAllTableObject_A02_02_PackageEntityTable_B01_05_colDef(2, 1) = "■{Prg_name}■"
            A01_03_01_PackageEntityJoinAllTableObject_A02_02_PackageEntityTable_B01_05_colDef(2, 2) = キャメル変換(Cells(cont当テーブルID行, cont当テーブルID列), True)
            A01_03_01_PackageEntityJoinAllTableObject_A02_02_PackageEntityTable_B01_05_colDef(3, 1) = "■{LrgKeyId}■"
            A01_03_01_PackageEntityJoinAllTableObject_A02_02_PackageEntityTable_B01_05_colDef(3, 2) = ""
            ' Rows 3 to 11 default to an empty replacement when the entry lacks that key, so a
            ' template that references a level this entry does not have still gets a defined
            ' value.
            If W_テーブル主キーマップ.Exists("■{LrgKeyId}■") Then
                A01_03_01_PackageEntityJoinAllTableObject_A02_02_PackageEntityTable_B01_05_colDef(3, 2) = W_テーブル主キーマップ.Item("■{LrgKeyId}■")
            End If
            A01_03_01_PackageEntityJoinAllTableObject_A02_02_PackageEntityTable_B01_05_colDef(4, 1) = "■{lrgKeyId}■"
            A01_03_01_PackageEntityJoinAllTableObject_A02_02_PackageEntityTable_B01_05_colDef(4, 2) = ""
            If W_テーブル主キーマップ.Exists("■{lrgKeyId}■") Then
                A01_03_01_PackageEntityJoinAllTableObject_A02_02_PackageEntityTable_B01_05_colDef(4, 2) = W_テーブル主キーマップ.Item("■{lrgKeyId}■")
            End If
            A01_03_01_PackageEntityJoinAllTableObject_A02_02_PackageEntityTable_B01_05_colDef(5, 1) = "■{MidKeyId}■"
            A01_03_01_PackageEntityJoinAllTableObject_A02_02_PackageEntityTable_B01_05_colDef(5, 2) = ""
            If W_テーブル主キーマップ.Exists("■{MidKeyId}■") Then
                A01_03_01_PackageEntityJoinAllTableObject_A02_02_PackageEntityTable_B01_05_colDef(5, 2) = W_テーブル主キーマップ.Item("■{MidKeyId}■")
            End If
            A01_03_01_PackageEntityJoinAllTableObject_A02_02_PackageEntityTable_B01_05_colDef(6, 1) = "■{midKeyId}■"
            A01_03_01_PackageEntityJoinAllTableObject_A02_02_PackageEntityTable_B01_05_colDef(6, 2) = ""
            If W_テーブル主キーマップ.Exists("■{midKeyId}■") Then
                A01_03_01_PackageEntityJoinAllTableObject_A02_02_PackageEntityTable_B01_05_colDef(6, 2) = W_テーブル主キーマップ.Item("■{midKeyId}■")
            End If
            A01_03_01_PackageEntityJoinAllTableObject_A02_02_PackageEntityTable_B01_05_colDef(7, 1) = "■{SmlKeyId}■"
            A01_03_01_PackageEntityJoinAllTableObject_A02_02_PackageEntityTable_B01_05_colDef(7, 2) = ""
            If W_テーブル主キーマップ.Exists("■{SmlKeyId}■") Then
                A01_03_01_PackageEntityJoinAllTableObject_A02_02_PackageEntityTable_B01_05_colDef(7, 2) = W_テーブル主キーマップ.Item("■{SmlKeyId}■")
            End If
            A01_03_01_PackageEntityJoinAllTableObject_A02_02_PackageEntityTable_B01_05_colDef(8, 1) = "■{smlKeyId}■"
            A01_03_01_PackageEntityJoinAllTableObject_A02_02_PackageEntityTable_B01_05_colDef(8, 2) = ""
            If W_テーブル主キーマップ.Exists("■{smlKeyId}■") Then
                A01_03_01_PackageEntityJoinAllTableObject_A02_02_PackageEntityTable_B01_05_colDef(8, 2) = W_テーブル主キーマップ.Item("■{smlKeyId}■")
            End If
            A01_03_01_PackageEntityJoinAllTableObject_A02_02_PackageEntityTable_B01_05_colDef(9, 1) = "■{LrgKeyNm}■"
            A01_03_01_PackageEntityJoinAllTableObject_A02_02_PackageEntityTable_B01_05_colDef(9, 2) = ""
            If W_テーブル主キーマップ.Exists("■{LrgKeyNm}■") Then
                A01_03_01_PackageEntityJoinAllTableObject_A02_02_PackageEntityTable_B01_05_colDef(9, 2) = W_テーブル主キーマップ.Item("■{LrgKeyNm}■")
            End If
            A01_03_01_PackageEntityJoinAllTableObject_A02_02_PackageEntityTable_B01_05_colDef(10, 1) = "■{MidKeyNm}■"
            A01_03_01_PackageEntityJoinAllTableObject_A02_02_PackageEntityTable_B01_05_colDef(10, 2) = ""
            If W_テーブル主キーマップ.Exists("■{MidKeyNm}■") Then
                A01_03_01_PackageEntityJoinAllTableObject_A02_02_PackageEntityTable_B01_05_colDef(10, 2) = W_テーブル主キーマップ.Item("■{MidKeyNm}■")
            End If
            A01_03_01_PackageEntityJoinAllTableObject_A02_02_PackageEntityTable_B01_05_colDef(11, 1) = "■{SmlKeyNm}■"
            A01_03_01_PackageEntityJoinAllTableObject_A02_02_PackageEntityTable_B01_05_colDef(11, 2) = ""
            If W_テーブル主キーマップ.Exists("■{SmlKeyNm}■") Then
                A01_03_01_PackageEntityJoinAllTableObject_A02_02_PackageEntityTable_B01_05_colDef(11, 2) = W_テーブル主キーマップ.Item("■{SmlKeyNm}■")
            End If
            DbElement達 = DbElement達マップ(LrgMidSmlイチラン)
            ' 分類WK sets how many levels apply, and the three blocks below are cumulative. 大分類 runs
            ' the large block only, 中分類 runs large and middle, and 小分類 runs all three in large,
            ' middle, small order. A 小分類 entry therefore appends three fragments to each
            ' accumulator.
            W_分類WK = W_テーブル主キーマップ("分類WK")
            If W_分類WK = "大分類" Or W_分類WK = "中分類" Or W_分類WK = "小分類" Then
                '--- Lrgを追加
                If (親子フラグ = True) Then
                    ' Linear search of the child table's keys, each converted by キャメル変換 with True
                    ' before comparison with LrgKeyId. Exit For stops at the first match.
                    W_Findflg = False
                    For i = 0 To UBound(子テーブル主キー)
                        If (W_テーブル主キーマップ("■{LrgKeyId}■") = キャメル変換(子テーブル主キー(i), True)) Then
                            W_Findflg = True
                            Exit For
                        End If
                    Next
                    ' Here W_ALLFindflg records a match among 子テーブルALL主キー.
                    W_ALLFindflg = False
                    ' The same search runs over the ALL key list. The two flags together decide
                    ' below whether the large package part is registered.
                    For i = 0 To UBound(子ALLテーブル主キー)
                        If (W_テーブル主キーマップ("■{LrgKeyId}■") = キャメル変換(子ALLテーブル主キー(i), True)) Then
                            W_ALLFindflg = True
                            Exit For
                        End If
                    Next
                    '--- 大分類キーのかつ子レコードの時はパッケージを自動定義したいため中分類まて進む!
                    If (W_Findflg = False) And (((W_ALLFindflg = True) And (W_分類WK = "大分類")) Or (W_ALLFindflg = False)) Then
                        ' Registered when LrgKeyId is not a child key and is either absent from
                        ' the ALL list or on a 大分類 entry. Example: a 中分類 entry whose LrgKeyId
                        ' appears only in the ALL list is skipped, while the same key on a 大分類
                        ' entry is registered. Exists guards the Add, because Dictionary.Add
                        ' raises an error on an existing key.
                        If DbElementPackageEntitysMap.Exists(DbElement達("02_01_01_LrgPackageEntity部品")) = False Then
                            DbElementPackageEntitysMap.Add(DbElement達("02_01_01_LrgPackageEntity部品"), DbElement達("02_01_01_LrgPackageEntity部品"))
                        End If
                    End If
                Else
                    ' Without a join table every level's package part is registered, once per
                    ' distinct part value.
                    If DbElementPackageEntitysMap.Exists(DbElement達("02_01_01_LrgPackageEntity部品")) = False Then
                        DbElementPackageEntitysMap.Add(DbElement達("02_01_01_LrgPackageEntity部品"), DbElement達("02_01_01_LrgPackageEntity部品"))
                    End If
                End If
                ' Each accumulator grows by one expanded fragment per visited level. The running
                ' text goes through 先頭以外に改行付加 before the new fragment is joined on.
                A02_01_00_LrgMidSmlPackageEntitysWK = 先頭以外に改行付加(A02_01_00_LrgMidSmlPackageEntitysWK) _
                    & 文字列変換(DbElement達("02_01_01_LrgPackageEntity部品"), A01_03_01_PackageEntityJoinAllTableObject_A02_02_PackageEntityTable_B01_05_colDef)
                ' The flgsTrue text comes from a template file via hinagataController rather than
                ' from the entry's own parts, but it is expanded with the same table.
                A02_17_01_01_00_flgsTrueWk = 先頭以外に改行付加(A02_17_01_01_00_flgsTrueWk) & _
                    hinagataグループ名指定のhinagata変換(hinagataController, "02_17_01_01_01_flgsTrueLrg部品.txt", A01_03_01_PackageEntityJoinAllTableObject_A02_02_PackageEntityTable_B01_05_colDef)
                ' Row 17 is set after the large flgsTrue expansion, so that template does not see
                ' DBLrgKeyId. The middle and small expansions later in this pass do see it.
                A01_03_01_PackageEntityJoinAllTableObject_A02_02_PackageEntityTable_B01_05_colDef(17, 1) = "■{DBLrgKeyId}■"
                A01_03_01_PackageEntityJoinAllTableObject_A02_02_PackageEntityTable_B01_05_colDef(17, 2) = DbElement達("■{LrgKeyId}■")
                ' Row 12 is reset before each isCheck fragment. It stays empty unless the key
                ' check is 検索・入力Ajax. In that case row 13 gets the name, and row 12 takes the
                ' expanded name template plus CRLF, which the isCheck fragment then embeds.
                A01_03_01_PackageEntityJoinAllTableObject_A02_02_PackageEntityTable_B01_05_colDef(12, 1) = "■{If_LrgSelectFlg=false_Set_LrgName}■"
                A01_03_01_PackageEntityJoinAllTableObject_A02_02_PackageEntityTable_B01_05_colDef(12, 2) = ""
                If W_テーブル主キーマップ("■{LrgKeyChk}■") = "検索・入力Ajax" Then
                    A01_03_01_PackageEntityJoinAllTableObject_A02_02_PackageEntityTable_B01_05_colDef(13, 1) = "■{LrgName}■"
                    A01_03_01_PackageEntityJoinAllTableObject_A02_02_PackageEntityTable_B01_05_colDef(13, 2) = DbElement達("■{LrgName}■")
                    A01_03_01_PackageEntityJoinAllTableObject_A02_02_PackageEntityTable_B01_05_colDef(12, 2) = hinagataグループ名指定のhinagata変換(hinagataController, "02_17_02_01_isCheckLrgName部品.txt", A01_03_01_PackageEntityJoinAllTableObject_A02_02_PackageEntityTable_B01_05_colDef) & vbCrLf
                End If
                A02_17_02_isCheckWk = 先頭以外に改行付加(A02_17_02_isCheckWk) & 文字列変換(DbElement達("02_17_02_01_isCheckLrg部品"), A01_03_01_PackageEntityJoinAllTableObject_A02_02_PackageEntityTable_B01_05_colDef)
                A02_20_00_LrgMidSmlObjEmptysWK = 先頭以外に改行付加(A02_20_00_LrgMidSmlObjEmptysWK) & 文字列変換(DbElement達("02_20_01_LrgObjEmpty部品"), A01_03_01_PackageEntityJoinAllTableObject_A02_02_PackageEntityTable_B01_05_colDef)
                ' Repeated for the 02_26 isCheck fragment with its own name template. The reset
                ' discards the 02_17 text that row 12 still holds.
                A01_03_01_PackageEntityJoinAllTableObject_A02_02_PackageEntityTable_B01_05_colDef(12, 1) = "■{If_LrgSelectFlg=false_Set_LrgName}■"
                A01_03_01_PackageEntityJoinAllTableObject_A02_02_PackageEntityTable_B01_05_colDef(12, 2) = ""
                If W_テーブル主キーマップ("■{LrgKeyChk}■") = "検索・入力Ajax" Then
                    A01_03_01_PackageEntityJoinAllTableObject_A02_02_PackageEntityTable_B01_05_colDef(13, 1) = "■{LrgName}■"
                    A01_03_01_PackageEntityJoinAllTableObject_A02_02_PackageEntityTable_B01_05_colDef(13, 2) = DbElement達("■{LrgName}■")
                    A01_03_01_PackageEntityJoinAllTableObject_A02_02_PackageEntityTable_B01_05_colDef(12, 2) = hinagataグループ名指定のhinagata変換(hinagataController, "02_26_02_01_isCheckLrgName部品.txt", A01_03_01_PackageEntityJoinAllTableObject_A02_02_PackageEntityTable_B01_05_colDef) & vbCrLf
                End If
                A02_26_02_isCheckWk = 先頭以外に改行付加(A02_26_02_isCheckWk) & 文字列変換(DbElement達("02_26_02_01_isCheckLrg部品"), A01_03_01_PackageEntityJoinAllTableObject_A02_02_PackageEntityTable_B01_05_colDef)
                ' Rows 12 and 13 are reused as LrgMidSmlTbl, taking row 3's LrgKeyId value, and as
                ' LrgMidSmlName for the CSV copy fragment. The later levels overwrite both rows
                ' before expanding their own CSV fragment.
                A01_03_01_PackageEntityJoinAllTableObject_A02_02_PackageEntityTable_B01_05_colDef(12, 1) = "■{LrgMidSmlTbl}■"
                A01_03_01_PackageEntityJoinAllTableObject_A02_02_PackageEntityTable_B01_05_colDef(12, 2) = A01_03_01_PackageEntityJoinAllTableObject_A02_02_PackageEntityTable_B01_05_colDef(3, 2)
                A01_03_01_PackageEntityJoinAllTableObject_A02_02_PackageEntityTable_B01_05_colDef(13, 1) = "■{LrgMidSmlName}■"
                A01_03_01_PackageEntityJoinAllTableObject_A02_02_PackageEntityTable_B01_05_colDef(13, 2) = DbElement達("■{LrgName}■")
                A02_32_OtherObjNamesCopyToCsvWk = 先頭以外に改行付加(A02_32_OtherObjNamesCopyToCsvWk) & hinagataグループ名指定のhinagata変換(hinagataController, "02_32_01_OtherObjNameCopyToCsv部品.txt", A01_03_01_PackageEntityJoinAllTableObject_A02_02_PackageEntityTable_B01_05_colDef)
            End If
            If W_分類WK = "中分類" Or W_分類WK = "小分類" Then
                '--- Lrg-Midを追加
                If (親子フラグ = True) Then
                    ' Middle level key search, done as for the large level but on MidKeyId.
                    W_Findflg = False
                    For i = 0 To UBound(子テーブル主キー)
                        If (W_テーブル主キーマップ("■{MidKeyId}■") = キャメル変換(子テーブル主キー(i), True)) Then
                            W_Findflg = True
                            Exit For
                        End If
                    Next
                    W_ALLFindflg = False
                    For i = 0 To UBound(子ALLテーブル主キー)
                        If (W_テーブル主キーマップ("■{MidKeyId}■") = キャメル変換(子ALLテーブル主キー(i), True)) Then
                            W_ALLFindflg = True
                            Exit For
                        End If
                    Next
                    ' Registered only when MidKeyId is in neither child key list. Unlike the large
                    ' level, there is no 大分類 exception here.
                    If (W_Findflg = False) And (W_ALLFindflg = False) Then
                        If DbElementPackageEntitysMap.Exists(DbElement達("02_01_02_MidPackageEntity部品")) = False Then
                            DbElementPackageEntitysMap.Add(DbElement達("02_01_02_MidPackageEntity部品"), DbElement達("02_01_02_MidPackageEntity部品"))
                        End If
                    End If
                Else
                    If DbElementPackageEntitysMap.Exists(DbElement達("02_01_02_MidPackageEntity部品")) = False Then
                        DbElementPackageEntitysMap.Add(DbElement達("02_01_02_MidPackageEntity部品"), DbElement達("02_01_02_MidPackageEntity部品"))
                    End If
                End If
                A02_01_00_LrgMidSmlPackageEntitysWK = 先頭以外に改行付加(A02_01_00_LrgMidSmlPackageEntitysWK) & 文字列変換(DbElement達("02_01_02_MidPackageEntity部品"), A01_03_01_PackageEntityJoinAllTableObject_A02_02_PackageEntityTable_B01_05_colDef)
                A02_17_01_01_00_flgsTrueWk = 先頭以外に改行付加(A02_17_01_01_00_flgsTrueWk) & _
                    hinagataグループ名指定のhinagata変換(hinagataController, "02_17_01_01_02_flgsTrueMid部品.txt", A01_03_01_PackageEntityJoinAllTableObject_A02_02_PackageEntityTable_B01_05_colDef)
                ' Row 18 follows the same ordering as row 17. The middle flgsTrue expansion above
                ' sees DBLrgKeyId but not DBMidKeyId.
                A01_03_01_PackageEntityJoinAllTableObject_A02_02_PackageEntityTable_B01_05_colDef(18, 1) = "■{DBMidKeyId}■"
                A01_03_01_PackageEntityJoinAllTableObject_A02_02_PackageEntityTable_B01_05_colDef(18, 2) = DbElement達("■{MidKeyId}■")
                A01_03_01_PackageEntityJoinAllTableObject_A02_02_PackageEntityTable_B01_05_colDef(12, 1) = "■{If_MidSelectFlg=false_Set_MidName}■"
                A01_03_01_PackageEntityJoinAllTableObject_A02_02_PackageEntityTable_B01_05_colDef(12, 2) = ""
                ' When MidKeyChk is not 検索・入力Ajax, row 13 still holds the LrgMidSmlName pair from
                ' the large block while the middle isCheck fragments are expanded.
                If W_テーブル主キーマップ("■{MidKeyChk}■") = "検索・入力Ajax" Then
                    A01_03_01_PackageEntityJoinAllTableObject_A02_02_PackageEntityTable_B01_05_colDef(13, 1) = "■{MidName}■"
                    A01_03_01_PackageEntityJoinAllTableObject_A02_02_PackageEntityTable_B01_05_colDef(13, 2) = DbElement達("■{MidName}■")
                    A01_03_01_PackageEntityJoinAllTableObject_A02_02_PackageEntityTable_B01_05_colDef(12, 2) = hinagataグループ名指定のhinagata変換(hinagataController, "02_17_02_02_isCheckLrgMidName部品.txt", A01_03_01_PackageEntityJoinAllTableObject_A02_02_PackageEntityTable_B01_05_colDef) & vbCrLf
                End If
                A02_17_02_isCheckWk = 先頭以外に改行付加(A02_17_02_isCheckWk) & 文字列変換(DbElement達("02_17_02_02_isCheckLrgMid部品"), A01_03_01_PackageEntityJoinAllTableObject_A02_02_PackageEntityTable_B01_05_colDef)
                A02_20_00_LrgMidSmlObjEmptysWK = 先頭以外に改行付加(A02_20_00_LrgMidSmlObjEmptysWK) & 文字列変換(DbElement達("02_20_02_MidObjEmpty部品"), A01_03_01_PackageEntityJoinAllTableObject_A02_02_PackageEntityTable_B01_05_colDef)
                A01_03_01_PackageEntityJoinAllTableObject_A02_02_PackageEntityTable_B01_05_colDef(12, 1) = "■{If_MidSelectFlg=false_Set_MidName}■"
                A01_03_01_PackageEntityJoinAllTableObject_A02_02_PackageEntityTable_B01_05_colDef(12, 2) = ""
                If W_テーブル主キーマップ("■{MidKeyChk}■") = "検索・入力Ajax" Then
                    A01_03_01_PackageEntityJoinAllTableObject_A02_02_PackageEntityTable_B01_05_colDef(13, 1) = "■{MidName}■"
                    A01_03_01_PackageEntityJoinAllTableObject_A02_02_PackageEntityTable_B01_05_colDef(13, 2) = DbElement達("■{MidName}■")
                    A01_03_01_PackageEntityJoinAllTableObject_A02_02_PackageEntityTable_B01_05_colDef(12, 2) = hinagataグループ名指定のhinagata変換(hinagataController, "02_26_02_02_isCheckLrgMidName部品.txt", A01_03_01_PackageEntityJoinAllTableObject_A02_02_PackageEntityTable_B01_05_colDef) & vbCrLf
                End If
                A02_26_02_isCheckWk = 先頭以外に改行付加(A02_26_02_isCheckWk) & 文字列変換(DbElement達("02_26_02_02_isCheckLrgMid部品"), A01_03_01_PackageEntityJoinAllTableObject_A02_02_PackageEntityTable_B01_05_colDef)
                A01_03_01_PackageEntityJoinAllTableObject_A02_02_PackageEntityTable_B01_05_colDef(12, 1) = "■{LrgMidSmlTbl}■"
                ' Row 5 holds MidKeyId, so LrgMidSmlTbl now carries the middle key for this CSV
                ' fragment.
                A01_03_01_PackageEntityJoinAllTableObject_A02_02_PackageEntityTable_B01_05_colDef(12, 2) = A01_03_01_PackageEntityJoinAllTableObject_A02_02_PackageEntityTable_B01_05_colDef(5, 2)
                A01_03_01_PackageEntityJoinAllTableObject_A02_02_PackageEntityTable_B01_05_colDef(13, 1) = "■{LrgMidSmlName}■"
                A01_03_01_PackageEntityJoinAllTableObject_A02_02_PackageEntityTable_B01_05_colDef(13, 2) = DbElement達("■{MidName}■")
                A02_32_OtherObjNamesCopyToCsvWk = 先頭以外に改行付加(A02_32_OtherObjNamesCopyToCsvWk) & hinagataグループ名指定のhinagata変換(hinagataController, "02_32_01_OtherObjNameCopyToCsv部品.txt", A01_03_01_PackageEntityJoinAllTableObject_A02_02_PackageEntityTable_B01_05_colDef)
            End If
            If W_分類WK = "小分類" Then
                '--- Lrg-Mid-Sml追加
                If (親子フラグ = True) Then
                    W_Findflg = False
                    ' Small level key search on SmlKeyId against both lists.
                    For i = 0 To UBound(子テーブル主キー)
                        If (W_テーブル主キーマップ("■{SmlKeyId}■") = キャメル変換(子テーブル主キー(i), True)) Then
                            W_Findflg = True
                            Exit For
                        End If
                    Next
                    W_ALLFindflg = False
                    For i = 0 To UBound(子ALLテーブル主キー)
                        If (W_テーブル主キーマップ("■{SmlKeyId}■") = キャメル変換(子ALLテーブル主キー(i), True)) Then
                            W_ALLFindflg = True
                            Exit For
                        End If
                    Next
                    ' As at the middle level, the small part is registered only when SmlKeyId
                    ' matches neither list.
                    If (W_Findflg = False) And (W_ALLFindflg = False) Then
                        If DbElementPackageEntitysMap.Exists(DbElement達("02_01_03_SmlPackageEntity部品")) = False Then
                            DbElementPackageEntitysMap.Add(DbElement達("02_01_03_SmlPackageEntity部品"), DbElement達("02_01_03_SmlPackageEntity部品"))
                        End If
                    End If
                Else
                    If DbElementPackageEntitysMap.Exists(DbElement達("02_01_03_SmlPackageEntity部品")) = False Then
                        DbElementPackageEntitysMap.Add(DbElement達("02_01_03_SmlPackageEntity部品"), DbElement達("02_01_03_SmlPackageEntity部品"))
                    End If
                End If
                A02_01_00_LrgMidSmlPackageEntitysWK = 先頭以外に改行付加(A02_01_00_LrgMidSmlPackageEntitysWK) & 文字列変換(DbElement達("02_01_03_SmlPackageEntity部品"), A01_03_01_PackageEntityJoinAllTableObject_A02_02_PackageEntityTable_B01_05_colDef)
                A02_17_01_01_00_flgsTrueWk = 先頭以外に改行付加(A02_17_01_01_00_flgsTrueWk) & _
                    hinagataグループ名指定のhinagata変換(hinagataController, "02_17_01_01_03_flgsTrueSml部品.txt", A01_03_01_PackageEntityJoinAllTableObject_A02_02_PackageEntityTable_B01_05_colDef)
                ' Row 19 is set after the small flgsTrue expansion, which therefore sees rows 17
                ' and 18 only.
                A01_03_01_PackageEntityJoinAllTableObject_A02_02_PackageEntityTable_B01_05_colDef(19, 1) = "■{DBSmlKeyId}■"
                A01_03_01_PackageEntityJoinAllTableObject_A02_02_PackageEntityTable_B01_05_colDef(19, 2) = DbElement達("■{SmlKeyId}■")
                A01_03_01_PackageEntityJoinAllTableObject_A02_02_PackageEntityTable_B01_05_colDef(12, 1) = "■{If_SmlSelectFlg=false_Set_SmlName}■"
                A01_03_01_PackageEntityJoinAllTableObject_A02_02_PackageEntityTable_B01_05_colDef(12, 2) = ""
                ' Same reset-and-fill of rows 12 and 13 as the other levels, driven by SmlKeyChk.
                If W_テーブル主キーマップ("■{SmlKeyChk}■") = "検索・入力Ajax" Then
                    A01_03_01_PackageEntityJoinAllTableObject_A02_02_PackageEntityTable_B01_05_colDef(13, 1) = "■{SmlName}■"
                    A01_03_01_PackageEntityJoinAllTableObject_A02_02_PackageEntityTable_B01_05_colDef(13, 2) = DbElement達("■{SmlName}■")
                    A01_03_01_PackageEntityJoinAllTableObject_A02_02_PackageEntityTable_B01_05_colDef(12, 2) = hinagataグループ名指定のhinagata変換(hinagataController, "02_17_02_03_isCheckLrgMidSmlName部品.txt", A01_03_01_PackageEntityJoinAllTableObject_A02_02_PackageEntityTable_B01_05_colDef) & vbCrLf
                End If
                A02_17_02_isCheckWk = 先頭以外に改行付加(A02_17_02_isCheckWk) & 文字列変換(DbElement達("02_17_02_03_isCheckLrgMidSml部品"), A01_03_01_PackageEntityJoinAllTableObject_A02_02_PackageEntityTable_B01_05_colDef)
                A02_20_00_LrgMidSmlObjEmptysWK = 先頭以外に改行付加(A02_20_00_LrgMidSmlObjEmptysWK) & 文字列変換(DbElement達("02_20_03_SmlObjEmpty部品"), A01_03_01_PackageEntityJoinAllTableObject_A02_02_PackageEntityTable_B01_05_colDef)
                A01_03_01_PackageEntityJoinAllTableObject_A02_02_PackageEntityTable_B01_05_colDef(12, 1) = "■{If_SmlSelectFlg=false_Set_SmlName}■"
                A01_03_01_PackageEntityJoinAllTableObject_A02_02_PackageEntityTable_B01_05_colDef(12, 2) = ""
                If W_テーブル主キーマップ("■{SmlKeyChk}■") = "検索・入力Ajax" Then
                    A01_03_01_PackageEntityJoinAllTableObject_A02_02_PackageEntityTable_B01_05_colDef(13, 1) = "■{SmlName}■"
                    A01_03_01_PackageEntityJoinAllTableObject_A02_02_PackageEntityTable_B01_05_colDef(13, 2) = DbElement達("■{SmlName}■")
                    A01_03_01_PackageEntityJoinAllTableObject_A02_02_PackageEntityTable_B01_05_colDef(12, 2) = hinagataグループ名指定のhinagata変換(hinagataController, "02_26_02_03_isCheckLrgMidSmlName部品.txt", A01_03_01_PackageEntityJoinAllTableObject_A02_02_PackageEntityTable_B01_05_colDef) & vbCrLf
                End If
                A02_26_02_isCheckWk = 先頭以外に改行付加(A02_26_02_isCheckWk) & 文字列変換(DbElement達("02_26_02_03_isCheckLrgMidSml部品"), A01_03_01_PackageEntityJoinAllTableObject_A02_02_PackageEntityTable_B01_05_colDef)
                A01_03_01_PackageEntityJoinAllTableObject_A02_02_PackageEntityTable_B01_05_colDef(12, 1) = "■{LrgMidSmlTbl}■"
                ' Row 7 holds SmlKeyId, so LrgMidSmlTbl carries the small key for the last CSV
                ' fragment.
                A01_03_01_PackageEntityJoinAllTableObject_A02_02_PackageEntityTable_B01_05_colDef(12, 2) = A01_03_01_PackageEntityJoinAllTableObject_A02_02_PackageEntityTable_B01_05_colDef(7, 2)
                A01_03_01_PackageEntityJoinAllTableObject_A02_02_PackageEntityTable_B01_05_colDef(13, 1) = "■{LrgMidSmlName}■"
                A01_03_01_PackageEntityJoinAllTableObject_A02_02_PackageEntityTable_B01_05_colDef(13, 2) = DbElement達("■{SmlName}■")
                A02_32_OtherObjNamesCopyToCsvWk = 先頭以外に改行付加(A02_32_OtherObjNamesCopyToCsvWk) & hinagataグループ名指定のhinagata変換(hinagataController, "02_32_01_OtherObjNameCopyToCsv部品.txt", A01_03_01_PackageEntityJoinAllTableObject_A02_02_PackageEntityTable_B01_05_colDef)
            End If

            ' Rows 14 to 16 are set only here, after all category blocks, so none of the fragments
            ' above see the select flags. They start blank.
            A01_03_01_PackageEntityJoinAllTableObject_A02_02_PackageEntityTable_B01_05_colDef(14, 1) = "■{LrgSelectFlg}■"
            A01_03_01_PackageEntityJoinAllTableObject_A02_02_PackageEntityTable_B01_05_colDef(14, 2) = ""
            A01_03_01_PackageEntityJoinAllTableObject_A02_02_PackageEntityTable_B01_05_colDef(15, 1) = "■{MidSelectFlg}■"
            A01_03_01_PackageEntityJoinAllTableObject_A02_02_PackageEntityTable_B01_05_colDef(15, 2) = ""
            A01_03_01_PackageEntityJoinAllTableObject_A02_02_PackageEntityTable_B01_05_colDef(16, 1) = "■{SmlSelectFlg}■"
            A01_03_01_PackageEntityJoinAllTableObject_A02_02_PackageEntityTable_B01_05_colDef(16, 2) = ""
            ' Unlike the cumulative blocks, exactly one GetDbEleAry fragment per accumulator is
            ' chosen, by the entry's own level.
            If (W_分類WK = "大分類") Then
                ' For a large entry only LrgSelectFlg can change, becoming ", false" for an Ajax
                ' key check. Otherwise it stays blank.
                If W_テーブル主キーマップ("■{LrgKeyChk}■") = "検索・入力Ajax" Then
                    A01_03_01_PackageEntityJoinAllTableObject_A02_02_PackageEntityTable_B01_05_colDef(14, 2) = ", false"
                End If
                A02_06_GetDbEleArysWk = 先頭以外に改行付加(A02_06_GetDbEleArysWk) & 文字列変換(DbElement達("02_06_01_GetDbEleAryLrg部品"), A01_03_01_PackageEntityJoinAllTableObject_A02_02_PackageEntityTable_B01_05_colDef)
                A02_17_03_GetDbEleAryskWk = 先頭以外に改行付加(A02_17_03_GetDbEleAryskWk) & 文字列変換(DbElement達("02_17_03_01_GetDbEleAryLrg部品"), A01_03_01_PackageEntityJoinAllTableObject_A02_02_PackageEntityTable_B01_05_colDef)
                A02_24_GetDbEleArysWk = 先頭以外に改行付加(A02_24_GetDbEleArysWk) & 文字列変換(DbElement達("02_24_01_GetDbEleAryLrg部品"), A01_03_01_PackageEntityJoinAllTableObject_A02_02_PackageEntityTable_B01_05_colDef)
                A02_26_03_GetDbEleArysWk = 先頭以外に改行付加(A02_26_03_GetDbEleArysWk) & 文字列変換(DbElement達("02_26_03_01_GetDbEleAryLrg部品"), A01_03_01_PackageEntityJoinAllTableObject_A02_02_PackageEntityTable_B01_05_colDef)
            End If
            If (W_分類WK = "中分類") Then
                ' If at least one level key is 検索・入力Ajax, each level flag becomes ", false" for
                ' Ajax levels and ", true" for the others. If none is, the flags stay blank.
                ' Example: LrgKeyChk Ajax and MidKeyChk not gives row 14 ", false", row 15 ",
                ' true" and row 16 blank.
                If (W_テーブル主キーマップ("■{LrgKeyChk}■") = "検索・入力Ajax") Or (W_テーブル主キーマップ("■{MidKeyChk}■") = "検索・入力Ajax") Then
                    If W_テーブル主キーマップ("■{LrgKeyChk}■") = "検索・入力Ajax" Then
                        A01_03_01_PackageEntityJoinAllTableObject_A02_02_PackageEntityTable_B01_05_colDef(14, 2) = ", false"
                    Else
                        A01_03_01_PackageEntityJoinAllTableObject_A02_02_PackageEntityTable_B01_05_colDef(14, 2) = ", true"
                    End If
                    If W_テーブル主キーマップ("■{MidKeyChk}■") = "検索・入力Ajax" Then
                        A01_03_01_PackageEntityJoinAllTableObject_A02_02_PackageEntityTable_B01_05_colDef(15, 2) = ", false"
                    Else
                        A01_03_01_PackageEntityJoinAllTableObject_A02_02_PackageEntityTable_B01_05_colDef(15, 2) = ", true"
                    End If
                End If
                A02_06_GetDbEleArysWk = 先頭以外に改行付加(A02_06_GetDbEleArysWk) & 文字列変換(DbElement達("02_06_02_GetDbEleAryLrgMid部品"), A01_03_01_PackageEntityJoinAllTableObject_A02_02_PackageEntityTable_B01_05_colDef)
                A02_17_03_GetDbEleAryskWk = 先頭以外に改行付加(A02_17_03_GetDbEleAryskWk) & 文字列変換(DbElement達("02_17_03_02_GetDbEleAryLrgMid部品"), A01_03_01_PackageEntityJoinAllTableObject_A02_02_PackageEntityTable_B01_05_colDef)
                A02_24_GetDbEleArysWk = 先頭以外に改行付加(A02_24_GetDbEleArysWk) & 文字列変換(DbElement達("02_24_02_GetDbEleAryLrgMid部品"), A01_03_01_PackageEntityJoinAllTableObject_A02_02_PackageEntityTable_B01_05_colDef)
                A02_26_03_GetDbEleArysWk = 先頭以外に改行付加(A02_26_03_GetDbEleArysWk) & 文字列変換(DbElement達("02_26_03_02_GetDbEleAryLrgMid部品"), A01_03_01_PackageEntityJoinAllTableObject_A02_02_PackageEntityTable_B01_05_colDef)
            End If
            If (W_分類WK = "小分類") Then
                ' Same rule over three levels. Example: Lrg and Sml Ajax with Mid not gives ",
                ' false", ", true", ", false" in rows 14 to 16.
                If (W_テーブル主キーマップ("■{LrgKeyChk}■") = "検索・入力Ajax") Or (W_テーブル主キーマップ("■{MidKeyChk}■") = "検索・入力Ajax") Or (W_テーブル主キーマップ("■{SmlKeyChk}■") = "検索・入力Ajax") Then
                    If W_テーブル主キーマップ("■{LrgKeyChk}■") = "検索・入力Ajax" Then
                        A01_03_01_PackageEntityJoinAllTableObject_A02_02_PackageEntityTable_B01_05_colDef(14, 2) = ", false"
                    Else
                        A01_03_01_PackageEntityJoinAllTableObject_A02_02_PackageEntityTable_B01_05_colDef(14, 2) = ", true"
                    End If
                    If W_テーブル主キーマップ("■{MidKeyChk}■") = "検索・入力Ajax" Then
                        A01_03_01_PackageEntityJoinAllTableObject_A02_02_PackageEntityTable_B01_05_colDef(15, 2) = ", false"
                    Else
                        A01_03_01_PackageEntityJoinAllTableObject_A02_02_PackageEntityTable_B01_05_colDef(15, 2) = ", true"
                    End If
                    If W_テーブル主キーマップ("■{SmlKeyChk}■") = "検索・入力Ajax" Then
                        A01_03_01_PackageEntityJoinAllTableObject_A02_02_PackageEntityTable_B01_05_colDef(16, 2) = ", false"
                    Else
                        A01_03_01_PackageEntityJoinAllTableObject_A02_02_PackageEntityTable_B01_05_colDef(16, 2) = ", true"
                    End If
                End If
                A02_06_GetDbEleArysWk = 先頭以外に改行付加(A02_06_GetDbEleArysWk) & 文字列変換(DbElement達("02_06_03_GetDbEleAryLrgMidSml部品"), A01_03_01_PackageEntityJoinAllTableObject_A02_02_PackageEntityTable_B01_05_colDef)
                A02_17_03_GetDbEleAryskWk = 先頭以外に改行付加(A02_17_03_GetDbEleAryskWk) & 文字列変換(DbElement達("02_17_03_03_GetDbEleAryLrgMidSml部品"), A01_03_01_PackageEntityJoinAllTableObject_A02_02_PackageEntityTable_B01_05_colDef)
                A02_24_GetDbEleArysWk = 先頭以外に改行付加(A02_24_GetDbEleArysWk) & 文字列変換(DbElement達("02_24_03_GetDbEleAryLrgMidSml部品"), A01_03_01_PackageEntityJoinAllTableObject_A02_02_PackageEntityTable_B01_05_colDef)
                A02_26_03_GetDbEleArysWk = 先頭以外に改行付加(A02_26_03_GetDbEleArysWk) & 文字列変換(DbElement達("02_26_03_03_GetDbEleAryLrgMidSml部品"), A01_03_01_PackageEntityJoinAllTableObject_A02_02_PackageEntityTable_B01_05_colDef)
            End If
        Next LrgMidSmlイチラン
        '--- [2004/07/06]追加 ２．プライマリキーの有無をチェック！。... start --->2015.4.12到達
        '    これは主キーの自動生成制御とは無関係のロジックであることに注意(PRIMARYキーのシーケンス自動採番ロジックとは無関係)！
        Public_PK_シーケンス有無 = "無"

        ' W_I counts rows with a nonblank PK cell. That count bounds the key ordinals searched in
        ' the next loop.
        W_I = 0
        CRow = cont項目開始行
        ' Rows are read from cont項目開始行 until the item-name ID cell is empty, so the first blank
        ' row ends the scan even if rows follow it.
        Do Until (Cells(CRow, cont項目名ID列) = "")
            ' A sequence key needs a check-content cell whose first five characters are シーケンス and
            ' a nonblank PK cell on the same row. One such row sets both the local flag and the
            ' shared Public_PK_シーケンス有無 to 有.
            If Cells(CRow, cont項目チェック内容列) <> "" And Left(Cells(CRow, cont項目チェック内容列), 5) = "シーケンス" Then
                If Trim(Cells(CRow, contPK列)) <> "" Then
                    W_PK_シーケンス有 = True
                    Public_PK_シーケンス有無 = "有"
                End If
            End If
            If Trim(Cells(CRow, contPK列)) <> "" Then
                '--- 手入力の静的テーブルの？
                W_I = W_I + 1
            End If
            CRow = CRow + 1
        Loop
        '--- プライメリキーがある場合！。... start
        For i = 1 To W_I
            ' For each ordinal from 1 to W_I, the whole item list is rescanned for rows whose
            ' trimmed PK cell equals that number. Str puts a leading space before a positive
            ' number and Trim removes it. Keys therefore come out in PK order, not row order.
            ' Ordinals above the count are never tried: PK cells 1 and 3 give W_I = 2, and the row
            ' marked 3 is skipped.
            ReDim A01_03_01_PackageEntityJoinAllTableObject_A02_02_PackageEntityTable_B01_05_colDef(100, 2)
            CRow = cont項目開始行
            Do Until (Cells(CRow, cont項目名ID列) = "")
                If (Trim(Cells(CRow, contPK列)) = Trim(Str(i))) Then
                    A01_03_01_PackageEntityJoinAllTableObject_A02_02_PackageEntityTable_B01_05_colDef(1, 1) = "■{prg_name}■"
                    A01_03_01_PackageEntityJoinAllTableObject_A02_02_PackageEntityTable_B01_05_colDef(1, 2) = キャメル変換(Cells(cont当テーブルID行, cont当テーブルID列), False)
                    A01_03_01_PackageEntityJoinAllTableObject_A02_02_PackageEntityTable_B01_05_colDef(2, 1) = "■{item_name}■"
                    ' Rows 1 to 4 describe only the current key row, so each match rewrites them
                    ' before the key strings are extended.
                    A01_03_01_PackageEntityJoinAllTableObject_A02_02_PackageEntityTable_B01_05_colDef(2, 2) = キャメル変換(Cells(CRow, cont項目名ID列), False)
                    A01_03_01_PackageEntityJoinAllTableObject_A02_02_PackageEntityTable_B01_05_colDef(3, 1) = "■{Item_name}■"
                    A01_03_01_PackageEntityJoinAllTableObject_A02_02_PackageEntityTable_B01_05_colDef(3, 2) = キャメル変換(Cells(CRow, cont項目名ID列), True)
                    A01_03_01_PackageEntityJoinAllTableObject_A02_02_PackageEntityTable_B01_05_colDef(4, 1) = "■{ItmJpnName}■"
                    A01_03_01_PackageEntityJoinAllTableObject_A02_02_PackageEntityTable_B01_05_colDef(4, 2) = Trim(Cells(CRow, cont項目名日本語列))
                    ' Appends ` <prg>Form.get<Item>() + ":" +` with a leading space. The doubled
                    ' quotes in the literal become single quotes in the text, so each key getter
                    ' is followed by + ":" +.
                    W_LrgMidSmlPkeys = W_LrgMidSmlPkeys & 文字列変換(" ■{prg_name}■Form.get■{Item_name}■() + "":"" +", A01_03_01_PackageEntityJoinAllTableObject_A02_02_PackageEntityTable_B01_05_colDef)
                    If 属性がBIGINT(CRow) Then
                        W_LrgMidSmlPkeysForm = W_LrgMidSmlPkeysForm & 文字列変換(" ■{prg_name}■Form.get■{Item_name}■(),", A01_03_01_PackageEntityJoinAllTableObject_A02_02_PackageEntityTable_B01_05_colDef)
                    Else
                        W_LrgMidSmlPkeysForm = W_LrgMidSmlPkeysForm & 文字列変換(" ■{prg_name}■Form.get■{Item_name}■(),", A01_03_01_PackageEntityJoinAllTableObject_A02_02_PackageEntityTable_B01_05_colDef)
                    End If
                    ' Overwritten on every match, so after the loops these hold the key with the
                    ' highest matched ordinal.
                    keyItmLast = 文字列変換("■{item_name}■", A01_03_01_PackageEntityJoinAllTableObject_A02_02_PackageEntityTable_B01_05_colDef)
                    keyItmLastJpn = 文字列変換("■{ItmJpnName}■", A01_03_01_PackageEntityJoinAllTableObject_A02_02_PackageEntityTable_B01_05_colDef)
                End If
                CRow = CRow + 1
            Loop
        Next i
        '--- プライメリキーがある場合！。end...

        If (Len(W_LrgMidSmlPkeys) > 1) Then
            ' Left drops the trailing " +" and Mid drops the leading space. Example: keys A and B
            ' give fooForm.getA() + ":" + fooForm.getB() + ":". With no PK rows the variable is
            ' still Empty, Len is 0 and the placeholder gets an empty value.
            W_LrgMidSmlPkeys = Left(W_LrgMidSmlPkeys, Len(W_LrgMidSmlPkeys) - 2)
            W_LrgMidSmlPkeys = Mid(W_LrgMidSmlPkeys, 2)
        End If
        If (Len(W_LrgMidSmlPkeysForm) > 1) Then
            ' Left drops the trailing comma and Mid the leading space, so " fooForm.getA(),
            ' fooForm.getB()," becomes "fooForm.getA(), fooForm.getB()".
            W_LrgMidSmlPkeysForm = Left(W_LrgMidSmlPkeysForm, Len(W_LrgMidSmlPkeysForm) - 1)
            W_LrgMidSmlPkeysForm = Mid(W_LrgMidSmlPkeysForm, 2)
        End If
        ' Only rows 1 to 6 are written for the key-check templates. When W_I is 0 no ReDim ran in
        ' the key loop, so rows above 6 keep the values the last category entry left there.
        A01_03_01_PackageEntityJoinAllTableObject_A02_02_PackageEntityTable_B01_05_colDef(1, 1) = "■{prg_name}■"
        A01_03_01_PackageEntityJoinAllTableObject_A02_02_PackageEntityTable_B01_05_colDef(1, 2) = キャメル変換(Cells(cont当テーブルID行, cont当テーブルID列), False)
        A01_03_01_PackageEntityJoinAllTableObject_A02_02_PackageEntityTable_B01_05_colDef(2, 1) = "■{Prg_name}■"
        A01_03_01_PackageEntityJoinAllTableObject_A02_02_PackageEntityTable_B01_05_colDef(2, 2) = キャメル変換(Cells(cont当テーブルID行, cont当テーブルID列), True)
        A01_03_01_PackageEntityJoinAllTableObject_A02_02_PackageEntityTable_B01_05_colDef(3, 1) = "■{getPkeysForDupliChk}■"
        ' The colon-joined key text feeds the duplicate check, and the comma list below feeds
        ' form-based calls.
        A01_03_01_PackageEntityJoinAllTableObject_A02_02_PackageEntityTable_B01_05_colDef(3, 2) = W_LrgMidSmlPkeys
        A01_03_01_PackageEntityJoinAllTableObject_A02_02_PackageEntityTable_B01_05_colDef(4, 1) = "■{getPkeysForForm}■"
        A01_03_01_PackageEntityJoinAllTableObject_A02_02_PackageEntityTable_B01_05_colDef(4, 2) = W_LrgMidSmlPkeysForm
        '--- [2017-07-21]追加---------------------------------------------  --- start ---
        A01_03_01_PackageEntityJoinAllTableObject_A02_02_PackageEntityTable_B01_05_colDef(5, 1) = "■{keyItmLast}■"
        ' Last key by PK ordinal, in camel form and in its Japanese name, for templates that
        ' single out the final key.
        A01_03_01_PackageEntityJoinAllTableObject_A02_02_PackageEntityTable_B01_05_colDef(5, 2) = keyItmLast
        A01_03_01_PackageEntityJoinAllTableObject_A02_02_PackageEntityTable_B01_05_colDef(6, 1) = "■{keyItmLastJpn}■"
        A01_03_01_PackageEntityJoinAllTableObject_A02_02_PackageEntityTable_B01_05_colDef(6, 2) = keyItmLastJpn
        '--- [2017-07-21]追加---------------------------------------------  --- end   ---

        A02_34_checkPkForMethodWk = hinagataグループ名指定のhinagata変換(hinagataController, "02_34_checkPkForMethod部品.txt", A01_03_01_PackageEntityJoinAllTableObject_A02_02_PackageEntityTable_B01_05_colDef)
        If W_PK_シーケンス有 = False Then
            ' The duplicate-key check for insert lists is produced only when no key is
            ' sequence-numbered. Otherwise the output is set to empty.
            A02_38_checkPkDupliForInsList_doWk = hinagataグループ名指定のhinagata変換(hinagataController, "02_38_checkPkDupliForInsList_do部品.txt", A01_03_01_PackageEntityJoinAllTableObject_A02_02_PackageEntityTable_B01_05_colDef)
        Else
            A02_38_checkPkDupliForInsList_doWk = ""
        End If
        '--- [2004/07/06]追加 ２．プライマリキーの有無をチェック！。... end

        B02_04_AutowiredDbElementsWk = ""
        ' These outputs are cleared before the final step, so a skipped branch leaves them empty
        ' rather than holding the caller's values.
        B02_05_GetDbEleAryFirstWk = ""
        B02_07_GetDbEleAryFormSetWk = ""
        B02_08_checkAndEditLrgmidsmlForWk = ""
        B02_09_checkAndEditLrgmidsmlForWk = ""
        B02_10_int_IWk = ""
        B02_11_checkAndEditLrgmidsmlForWk = ""
        B02_16_checkAndEditLrgmidsmlForMethodWk = ""
        B02_17_00_checkAndEditLrgmidsmlForMethodWk = ""
        B02_21_checkAndEditLrgmidsmlForWk = ""
        B02_23_GetDbEleAryFirstWk = ""
        B02_25_GetDbEleAryFormSetWk = ""
        B02_28_checkAndEditLrgmidsmlForWk = ""
        A02_33_checkPkForInsList_doWk = ""
        A02_35_checkPkForIns_doWk = ""

        ' W_DbElement有 is True when any category entry exists. This branch is therefore skipped
        ' only for a table with no category entries and a sequence key.
        If (W_DbElement有 = True) Or (W_PK_シーケンス有 = False) Then
            ' A fresh table holding only the program-name rows, so key and category values from
            ' earlier passes reach these templates only through rows 3 to 7 set below.
            ReDim A01_03_01_PackageEntityJoinAllTableObject_A02_02_PackageEntityTable_B01_05_colDef(100, 2)
            A01_03_01_PackageEntityJoinAllTableObject_A02_02_PackageEntityTable_B01_05_colDef(1, 1) = "■{prg_name}■"
            A01_03_01_PackageEntityJoinAllTableObject_A02_02_PackageEntityTable_B01_05_colDef(1, 2) = キャメル変換(Cells(cont当テーブルID行, cont当テーブルID列), False)
            A01_03_01_PackageEntityJoinAllTableObject_A02_02_PackageEntityTable_B01_05_colDef(2, 1) = "■{Prg_name}■"
            A01_03_01_PackageEntityJoinAllTableObject_A02_02_PackageEntityTable_B01_05_colDef(2, 2) = キャメル変換(Cells(cont当テーブルID行, cont当テーブルID列), True)
            ' The int_I and I_PLUS parts are produced whenever this block runs, including for a
            ' table with no category entries.
            B02_10_int_IWk = hinagataグループ名指定のhinagata変換(hinagataController, "02_10_int_I部品.txt", A01_03_01_PackageEntityJoinAllTableObject_A02_02_PackageEntityTable_B01_05_colDef)
            B02_10_02_I_PLUSWk = hinagataグループ名指定のhinagata変換(hinagataController, "02_10_02_I_PLUS部品.txt", A01_03_01_PackageEntityJoinAllTableObject_A02_02_PackageEntityTable_B01_05_colDef)

            If W_PK_シーケンス有 = False Then
                ' Insert key checks exist only when there is no sequence key. The JoinP variant of
                ' the per-record check is chosen when 親子フラグ is True.
                A02_33_checkPkForInsList_doWk = hinagataグループ名指定のhinagata変換(hinagataController, "02_33_checkPkForInsList_do部品.txt", A01_03_01_PackageEntityJoinAllTableObject_A02_02_PackageEntityTable_B01_05_colDef)
                If (親子フラグ = True) Then
                    A02_35_checkPkForIns_doWk = hinagataグループ名指定のhinagata変換(hinagataController, "02_35_JoinP_checkPkForIns_do部品.txt", A01_03_01_PackageEntityJoinAllTableObject_A02_02_PackageEntityTable_B01_05_colDef)
                Else
                    A02_35_checkPkForIns_doWk = hinagataグループ名指定のhinagata変換(hinagataController, "02_35_checkPkForIns_do部品.txt", A01_03_01_PackageEntityJoinAllTableObject_A02_02_PackageEntityTable_B01_05_colDef)
                End If
            Else
                A02_33_checkPkForInsList_doWk = ""
                A02_35_checkPkForIns_doWk = ""
            End If
            If (W_DbElement有 = True) Then
                ' The controller-wide Lrg/Mid/Sml helpers are produced only when at least one
                ' category entry exists. The ListUpdSub outputs use the same templates and the
                ' same table as the int_I outputs above.
                B02_10_int_I_ListUpdSubWk = hinagataグループ名指定のhinagata変換(hinagataController, "02_10_int_I部品.txt", A01_03_01_PackageEntityJoinAllTableObject_A02_02_PackageEntityTable_B01_05_colDef)
                B02_10_02_I_PLUS_ListUpdSubWk = hinagataグループ名指定のhinagata変換(hinagataController, "02_10_02_I_PLUS部品.txt", A01_03_01_PackageEntityJoinAllTableObject_A02_02_PackageEntityTable_B01_05_colDef)
                B02_04_AutowiredDbElementsWk = hinagataグループ名指定のhinagata変換(hinagataController, "02_04_AutowiredDbElements部品.txt", A01_03_01_PackageEntityJoinAllTableObject_A02_02_PackageEntityTable_B01_05_colDef)
                ' 02_05 is expanded before row 6 receives its result, so this expansion does not
                ' see the ■{02_05_GetDbEleAryFirst}■ pair.
                B02_05_GetDbEleAryFirstWk = hinagataグループ名指定のhinagata変換(hinagataController, "02_05_GetDbEleAryFirst部品.txt", A01_03_01_PackageEntityJoinAllTableObject_A02_02_PackageEntityTable_B01_05_colDef)
                If (親子フラグ = True) Then
                    ' JoinP variants here and in the 02_09 and 02_21 choices follow 親子フラグ. The
                    ' other helper templates have a single form.
                    B02_07_GetDbEleAryFormSetWk = hinagataグループ名指定のhinagata変換(hinagataController, "02_07_JoinP_GetDbEleAryFormSet部品.txt", A01_03_01_PackageEntityJoinAllTableObject_A02_02_PackageEntityTable_B01_05_colDef)
                Else
                    B02_07_GetDbEleAryFormSetWk = hinagataグループ名指定のhinagata変換(hinagataController, "02_07_GetDbEleAryFormSet部品.txt", A01_03_01_PackageEntityJoinAllTableObject_A02_02_PackageEntityTable_B01_05_colDef)
                End If
                B02_08_checkAndEditLrgmidsmlForWk = hinagataグループ名指定のhinagata変換(hinagataController, "02_08_checkAndEditLrgmidsmlFor部品.txt", A01_03_01_PackageEntityJoinAllTableObject_A02_02_PackageEntityTable_B01_05_colDef)
                If (親子フラグ = True) Then
                    B02_09_checkAndEditLrgmidsmlForWk = hinagataグループ名指定のhinagata変換(hinagataController, "02_09_JoinP_checkAndEditLrgmidsmlFor部品.txt", A01_03_01_PackageEntityJoinAllTableObject_A02_02_PackageEntityTable_B01_05_colDef)
                Else
                    B02_09_checkAndEditLrgmidsmlForWk = hinagataグループ名指定のhinagata変換(hinagataController, "02_09_checkAndEditLrgmidsmlFor部品.txt", A01_03_01_PackageEntityJoinAllTableObject_A02_02_PackageEntityTable_B01_05_colDef)
                End If
                B02_11_checkAndEditLrgmidsmlForWk = hinagataグループ名指定のhinagata変換(hinagataController, "02_11_checkAndEditLrgmidsmlFor部品.txt", A01_03_01_PackageEntityJoinAllTableObject_A02_02_PackageEntityTable_B01_05_colDef)
                B02_16_checkAndEditLrgmidsmlForMethodWk = hinagataグループ名指定のhinagata変換(hinagataController, "02_16_checkAndEditLrgmidsmlForMethod部品.txt", A01_03_01_PackageEntityJoinAllTableObject_A02_02_PackageEntityTable_B01_05_colDef)
                If (親子フラグ = True) Then
                    B02_21_checkAndEditLrgmidsmlForWk = hinagataグループ名指定のhinagata変換(hinagataController, "02_21_JoinP_checkAndEditLrgmidsmlFor部品.txt", A01_03_01_PackageEntityJoinAllTableObject_A02_02_PackageEntityTable_B01_05_colDef)
                Else
                    B02_21_checkAndEditLrgmidsmlForWk = hinagataグループ名指定のhinagata変換(hinagataController, "02_21_checkAndEditLrgmidsmlFor部品.txt", A01_03_01_PackageEntityJoinAllTableObject_A02_02_PackageEntityTable_B01_05_colDef)
                End If
                B02_23_GetDbEleAryFirstWk = hinagataグループ名指定のhinagata変換(hinagataController, "02_23_GetDbEleAryFirst部品.txt", A01_03_01_PackageEntityJoinAllTableObject_A02_02_PackageEntityTable_B01_05_colDef)
                B02_25_GetDbEleAryFormSetWk = hinagataグループ名指定のhinagata変換(hinagataController, "02_25_GetDbEleAryFormSet部品.txt", A01_03_01_PackageEntityJoinAllTableObject_A02_02_PackageEntityTable_B01_05_colDef)
                B02_28_checkAndEditLrgmidsmlForWk = hinagataグループ名指定のhinagata変換(hinagataController, "02_28_checkAndEditLrgmidsmlFor部品.txt", A01_03_01_PackageEntityJoinAllTableObject_A02_02_PackageEntityTable_B01_05_colDef)
                ' 2018/2/19 追加
                A01_03_01_PackageEntityJoinAllTableObject_A02_02_PackageEntityTable_B01_05_colDef(3, 1) = "■{02_20_00_LrgMidSmlObjEmpty}■"
                ' Row 3 carries the accumulated ObjEmpty fragments into the wrapper template, and
                ' the output is then replaced by the wrapped text. Row 3 keeps the unwrapped text
                ' and is still set when 02_17_00 is expanded.
                A01_03_01_PackageEntityJoinAllTableObject_A02_02_PackageEntityTable_B01_05_colDef(3, 2) = A02_20_00_LrgMidSmlObjEmptysWK
                A02_20_00_LrgMidSmlObjEmptysWK = hinagataグループ名指定のhinagata変換(hinagataController, "02_20_00_LrgMidSmlObjEmptys部品.txt", A01_03_01_PackageEntityJoinAllTableObject_A02_02_PackageEntityTable_B01_05_colDef)
                A01_03_01_PackageEntityJoinAllTableObject_A02_02_PackageEntityTable_B01_05_colDef(4, 1) = "■{02_17_01_01_00_flgsTrue}■"
                ' Rows 4 to 7 hand the first pass's flgsTrue, isCheck and GetDbEleAry accumulators
                ' and the 02_05 result to the 02_17_00 method template. It must be expanded after
                ' all of them are final.
                A01_03_01_PackageEntityJoinAllTableObject_A02_02_PackageEntityTable_B01_05_colDef(4, 2) = A02_17_01_01_00_flgsTrueWk
                A01_03_01_PackageEntityJoinAllTableObject_A02_02_PackageEntityTable_B01_05_colDef(5, 1) = "■{02_17_02_isCheck}■"
                A01_03_01_PackageEntityJoinAllTableObject_A02_02_PackageEntityTable_B01_05_colDef(5, 2) = A02_17_02_isCheckWk
                A01_03_01_PackageEntityJoinAllTableObject_A02_02_PackageEntityTable_B01_05_colDef(6, 1) = "■{02_05_GetDbEleAryFirst}■"
                A01_03_01_PackageEntityJoinAllTableObject_A02_02_PackageEntityTable_B01_05_colDef(6, 2) = B02_05_GetDbEleAryFirstWk
                A01_03_01_PackageEntityJoinAllTableObject_A02_02_PackageEntityTable_B01_05_colDef(7, 1) = "■{02_17_03_GetDbEleArys}■"
                A01_03_01_PackageEntityJoinAllTableObject_A02_02_PackageEntityTable_B01_05_colDef(7, 2) = A02_17_03_GetDbEleAryskWk
                ' Expanded last, with rows 1 to 7 filled. An empty accumulator from an entry with
                ' no matching level yields an empty replacement for its marker.
                B02_17_00_checkAndEditLrgmidsmlForMethodWk = hinagataグループ名指定のhinagata変換(hinagataController, "02_17_00_checkAndEditLrgmidsmlForMethod部品.txt", A01_03_01_PackageEntityJoinAllTableObject_A02_02_PackageEntityTable_B01_05_colDef)
            End If
        End If
    End Sub
End Class
