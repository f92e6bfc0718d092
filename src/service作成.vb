''' <summary>
''' Generates the Java service interface and service implementation source for one table described
''' on the active worksheet, by filling text templates with values read from its cells. TblService作成
''' is the entry point: it gathers table-level names into a marker/value array and lets
''' 項目関連作成ForTblService build every per-column fragment through ByRef arguments. It then hands the
''' filled array to the interface and implementation templates and writes both files.
''' 項目関連作成ForTblService calls DBエレメント項目処理 for each column whose code-value cell splits into four
''' dot-separated parts, which adds repository, lookup and import fragments for the category level
''' named there. When the table is found in Join親テーブル達マップ, TblService作成 also builds child-table
''' fragments, with メールの子設定 producing the child put-variable parts, and switches to the join-parent
''' templates.
''' </summary>
Public Class service作成
    ''' <summary>
    ''' The steps run in a fixed order. Table-level markers in array rows 1 to 5 come first, then
    ''' the column pass, then array rows 6 to 36 copied from its ByRef results, and only then the
    ''' optional child rows 37 to 42. Each template call reads the whole array as it stands at that
    ''' moment. Both output file names come from the value in array row 2, the table ID converted
    ''' with True.
    ''' </summary>
    Sub TblService作成()

        Dim findAllByOrderBy

        ' Each of these receives one finished text fragment from 項目関連作成ForTblService through the
        ' ByRef parameter in the same position. Parameters are matched by position, so the call
        ' below must keep exactly the order of that signature or fragments land under the wrong
        ' markers.
        Dim A02_01_PackageRepositorys, A02_02_privateFinalRepositorys, A01_01_ParamPkeys, registerDataTypeItmArgs,
            A02_01_ParamPkeys, A02_03_PKeySeqLen, logRegisterItms, logRegisterItmArgs, registerItmArgs,
            A02_04_01_getDbSeq01, A02_04_02_getDbSeq02, logRegisterForInsUpdListFormItmArgs, A02_05_01_flgsTrue,
            A02_05_02_isCheck, registerForInsUpdListFormItmArgs, keyItmArgs, logForkeyItmArgs, findByPkForFormItmArgs,
            keyItms, A02_06_isCheckEles, A02_07_01_setItems, logUpdateFornsUpdListFormItmArgs, getKeyItmArgs,
            A02_07_02_setItems, A02_08_variablesPutItms, A02_09_01_setDbObj, import_Objs, A02_10_CheckPkeyRec,
            inslist_NASHIMOARI, A02_11_ImageOrFileWrite

        ' Marker table for the templates. Column 1 of a row holds a marker such as ■{prg_name}■
        ' and column 2 holds its replacement. Rows are used from 1 upward, so index 0 in both
        ' dimensions stays unused.
        Dim wk(100, 2)


        Dim i


        ' Array rows 37 to 42 are filled only for a join parent. For any other table those rows
        ' stay Nothing in the array handed to the templates.
        wk = New Object(100, 2) {}
        wk(1, 1) = "■{prg_name}■"
        ' The same table ID cell is converted twice. False goes with the lower-case marker
        ' ■{prg_name}■ here, and True goes with ■{Prg_name}■ in array row 2.
        wk(1, 2) = キャメル変換(Cells(cont当テーブルID行, cont当テーブルID列), False)

        wk(2, 1) = "■{Prg_name}■"
        wk(2, 2) = キャメル変換(Cells(cont当テーブルID行, cont当テーブルID列), True)

        wk(3, 1) = "■{TITLE}■"
        wk(3, 2) = Trim(UCase(Cells(cont当テーブル名行, cont当テーブル名列))) ' 制御テーブル.フォーム日本語名列

        wk(4, 1) = "■{tblRyakusho}■"
        wk(4, 2) = Trim(LCase(Cells(cont当テーブル略名行, cont当テーブル略名列)))


        wk(5, 1) = "■{URL_SUFFIX}■"
        ' Row 1, column 15 is read directly rather than through a named row/column constant. The
        ' column pass reads the same cell again for its own ■{URL_SUFFIX}■ marker.
        wk(5, 2) = UCase(Trim(Cells(1, 15)))


        項目関連作成ForTblService(A02_01_PackageRepositorys, A02_02_privateFinalRepositorys, A01_01_ParamPkeys,
                    registerDataTypeItmArgs, A02_01_ParamPkeys, A02_03_PKeySeqLen,
                    logRegisterItms, logRegisterItmArgs, registerItmArgs,
                    A02_04_01_getDbSeq01, A02_04_02_getDbSeq02, logRegisterForInsUpdListFormItmArgs,
                    A02_05_01_flgsTrue, A02_05_02_isCheck, registerForInsUpdListFormItmArgs,
                    keyItmArgs, logForkeyItmArgs, findByPkForFormItmArgs,
                    keyItms, A02_06_isCheckEles, A02_07_01_setItems,
                    logUpdateFornsUpdListFormItmArgs, getKeyItmArgs, A02_07_02_setItems,
                    A02_08_variablesPutItms, A02_09_01_setDbObj, import_Objs,
                    A02_10_CheckPkeyRec, inslist_NASHIMOARI, A02_11_ImageOrFileWrite,
                    findAllByOrderBy)


        ' From here on, each array row copies one ByRef result under its marker. Markers drop the
        ' leading A of the variable, so A02_01_PackageRepositorys fills
        ' ■{02_01_PackageRepositorys}■.
        wk(6, 1) = "■{02_01_PackageRepositorys}■"
        wk(6, 2) = A02_01_PackageRepositorys

        wk(7, 1) = "■{02_02_privateFinalRepositorys}■"
        wk(7, 2) = A02_02_privateFinalRepositorys

        ' Array rows 8 and 10 carry identical text, because the column pass copies its trimmed
        ' 02_01 key-parameter list into the 01_01 result.
        wk(8, 1) = "■{01_01_ParamPkeys}■"
        wk(8, 2) = A01_01_ParamPkeys
        wk(9, 1) = "■{registerDataTypeItmArgs}■"
        wk(9, 2) = registerDataTypeItmArgs
        wk(10, 1) = "■{02_01_ParamPkeys}■"
        wk(10, 2) = A02_01_ParamPkeys
        ' Stays empty unless some column's check cell begins with シーケンス. In that case the first
        ' such column supplies it.
        wk(11, 1) = "■{02_03_PKeySeqLen}■"
        wk(11, 2) = A02_03_PKeySeqLen
        wk(12, 1) = "■{logRegisterItms}■"
        wk(12, 2) = logRegisterItms
        wk(13, 1) = "■{logRegisterItmArgs}■"
        wk(13, 2) = logRegisterItmArgs
        wk(14, 1) = "■{registerItmArgs}■"
        wk(14, 2) = registerItmArgs
        ' Both getDbSeq parts are filled only for the sequence column. The テーブル内SEQ数字 form uses
        ' the Long template pair, and every other sequence form uses the string template pair.
        wk(15, 1) = "■{02_04_01_getDbSeq01}■"
        wk(15, 2) = A02_04_01_getDbSeq01
        wk(16, 1) = "■{02_04_02_getDbSeq02}■"
        wk(16, 2) = A02_04_02_getDbSeq02
        wk(17, 1) = "■{logRegisterForInsUpdListFormItmArgs}■"
        wk(17, 2) = logRegisterForInsUpdListFormItmArgs
        wk(18, 1) = "■{02_05_01_flgsTrue}■"
        wk(18, 2) = A02_05_01_flgsTrue
        wk(19, 1) = "■{02_05_02_isCheck}■"
        wk(19, 2) = A02_05_02_isCheck
        wk(20, 1) = "■{registerForInsUpdListFormItmArgs}■"
        wk(20, 2) = registerForInsUpdListFormItmArgs
        ' Key names in PK-number order with the outer separators cut. For example, pieces " a,"
        ' and " b," join to " a, b," and arrive here as "a, b".
        wk(21, 1) = "■{keyItmArgs}■"
        wk(21, 2) = keyItmArgs
        wk(22, 1) = "■{logForkeyItmArgs}■"
        wk(22, 2) = logForkeyItmArgs
        wk(23, 1) = "■{findByPkForFormItmArgs}■"
        wk(23, 2) = findByPkForFormItmArgs
        wk(24, 1) = "■{keyItms}■"
        wk(24, 2) = keyItms
        wk(25, 1) = "■{02_06_isCheckEles}■"
        wk(25, 2) = A02_06_isCheckEles
        wk(26, 1) = "■{02_07_01_setItems}■"
        wk(26, 2) = A02_07_01_setItems
        wk(27, 1) = "■{logUpdateFornsUpdListFormItmArgs}■"
        wk(27, 2) = logUpdateFornsUpdListFormItmArgs
        wk(28, 1) = "■{getKeyItmArgs}■"
        wk(28, 2) = getKeyItmArgs
        wk(29, 1) = "■{02_07_02_setItems}■"
        wk(29, 2) = A02_07_02_setItems
        wk(30, 1) = "■{02_08_variablesPutItms}■"
        wk(30, 2) = A02_08_variablesPutItms
        wk(31, 1) = "■{02_09_01_setDbObj}■"
        wk(31, 2) = A02_09_01_setDbObj
        ' One import line per category entity whose key-PK entry is non-blank, each line ending
        ' with CRLF.
        wk(32, 1) = "■{import_Objs}■"
        wk(32, 2) = import_Objs
        ' Empty when the sequence column is also a primary key. Otherwise it holds the
        ' duplicate-key check part built from the key getters and their Japanese names.
        wk(33, 1) = "■{02_10_CheckPkeyRec}■"
        wk(33, 2) = A02_10_CheckPkeyRec
        ' Holds ", List<String> inslist" once any column's check cell starts with 画像 or ファイル.
        ' Otherwise the column pass never assigns it.
        wk(34, 1) = "■{inslist_NASHIMOARI}■"
        wk(34, 2) = inslist_NASHIMOARI
        ' Filled only when at least one image or file column produced a write part.
        wk(35, 1) = "■{02_11_ImageOrFileWrite}■"
        wk(35, 2) = A02_11_ImageOrFileWrite
        ' Key columns' converted names, each followed by Asc and concatenated in PK-number order
        ' with no separator.
        wk(36, 1) = "■{findAllByOrderBy}■"
        wk(36, 2) = findAllByOrderBy


        ' The lower-cased table ID cell is the lookup key. A table present in this map gets child
        ' markers and the JoinParent templates; any other table gets the plain table templates.
        If Join親テーブル達マップ.Exists(LCase(Cells(cont当テーブルID行, cont当テーブルID列))) Then
            Dim p_Tbl達 As Scripting.Dictionary
            p_Tbl達 = Nothing

            ' The entry is a dictionary. This class reads its keys 子テーブル, 子テーブル日本語名, 子テーブルALL主キー,
            ' 子テーブルALL項目, 子テーブルALLコード値指定 and 子テーブルシート名.
            p_Tbl達 = Join親テーブル達マップ(LCase(Cells(cont当テーブルID行, cont当テーブルID列)))

            wk(37, 1) = "■{Child_Prg_name}■"
            ' The child table name is converted both ways, True for the capitalized marker and
            ' False for the lower-case one, mirroring array rows 1 and 2 for the parent.
            wk(37, 2) = キャメル変換(p_Tbl達("子テーブル"), True)

            wk(38, 1) = "■{child_Prg_name}■"
            wk(38, 2) = キャメル変換(p_Tbl達("子テーブル"), False)

            wk(39, 1) = "■{CHILD_TITLE}■"
            wk(39, 2) = p_Tbl達("子テーブル日本語名")


            Dim 子テーブルALL主キー
            Dim 子テーブルALL項目


            子テーブルALL主キー = Split(p_Tbl達("子テーブルALL主キー"), ",")
            子テーブルALL項目 = Split(p_Tbl達("子テーブルALL項目"), ",")


            ' Second marker array for the child item part. Array row 1 is fixed to the child name,
            ' and array row 2 is overwritten on each loop pass, so the part template sees only the
            ' current item.
            Dim wk4

            wk4 = New Object(100, 2) {}
            wk4(1, 1) = "■{child_Prg_name}■"

            wk4(1, 2) = キャメル変換(p_Tbl達("子テーブル"), False)

            Dim wk_pk_item_name
            Dim wk_item_name

            ' Builds one part per child key column, joined through 先頭以外に改行付加. wk_pk_item_name
            ' starts as Nothing, which VB string concatenation treats as an empty string, so the
            ' first pass needs no special case.
            For i = 0 To UBound(子テーブルALL主キー)

                wk4(2, 1) = "■{Item_name}■"
                wk4(2, 2) = キャメル変換(子テーブルALL主キー(i), True)
                wk_pk_item_name = 先頭以外に改行付加(wk_pk_item_name) & hinagataグループ名指定のhinagata変換(hinagataServiceImpl, "02_12_getChildItem部品.txt", wk4)

            Next
            ' Drops the final character, the width of one comma, after the last joined part. The
            ' check skips the cut when nothing was built.
            If wk_pk_item_name <> "" Then
                wk_pk_item_name = Left(wk_pk_item_name, Len(wk_pk_item_name) - Len(","))
            End If


            ' Uses the same part template as the key loop, now over every child column. The result
            ' fills ■{02_12_getChildItems}■, while the key list fills
            ' ■{02_12_getChildItemsForPK}■.
            For i = 0 To UBound(子テーブルALL項目)

                wk4(2, 1) = "■{Item_name}■"
                wk4(2, 2) = キャメル変換(子テーブルALL項目(i), True)
                wk_item_name = 先頭以外に改行付加(wk_item_name) & hinagataグループ名指定のhinagata変換(hinagataServiceImpl, "02_12_getChildItem部品.txt", wk4)

            Next
            If wk_item_name <> "" Then
                wk_item_name = Left(wk_item_name, Len(wk_item_name) - Len(","))
            End If
            ' A child with an image or file item takes the inslist of its update; no file is moved here.
            Dim 親シートIDX = アクティブシートIDX
            アクティブシートIDX = シートIDXMap(p_Tbl達("子テーブルシート名"))
            ' 画像項目ファイル項目あり runs while the child's sheet index is active, so it answers for the
            ' child table. When it is true, an empty ArrayList argument on a new line, indented by
            ' four tabs, goes after the last item with its own comma. That is why the comma cut
            ' above had to come first. The parent index is restored right after, before メールの子設定
            ' reads the table ID cell again.
            If 画像項目ファイル項目あり() Then wk_item_name = wk_item_name & "," & vbCrLf & New String(vbTab, 4) & "new ArrayList<>()"
            アクティブシートIDX = 親シートIDX



            ' Array rows 40 and 41 hold the finished child key list and child item list.
            wk(40, 1) = "■{02_12_getChildItemsForPK}■"
            wk(40, 2) = wk_pk_item_name

            wk(41, 1) = "■{02_12_getChildItems}■"
            wk(41, 2) = wk_item_name

            ' Filled ByRef by メールの子設定 with one or two parts per child column.
            Dim A02_13_variablesPutChildItmsWk As Object

            メールの子設定(A02_13_variablesPutChildItmsWk)


            wk(42, 1) = "■{02_13_variablesPutChildItms}■"
            wk(42, 2) = A02_13_variablesPutChildItmsWk


            Dim hnagata01_00_TblService, hnagata02_00_TblServiceImpl

            ' The interface template receives the whole array, child rows included. The
            ' implementation template below receives the same array.
            hnagata01_00_TblService = hinagataグループ名指定のhinagata変換(hinagataService, "01_00_JoinParentTblService.txt", wk)
            フォルダ指定File出力("\作成先フォルダ\demo-spring-mireno\src\main\java\com\mireno\demo\service", wk(2, 2) & "Service.java", hnagata01_00_TblService)


            ' Join-parent implementation, written under the impl folder with the same capitalized
            ' table name plus ServiceImpl.java.
            hnagata02_00_TblServiceImpl = hinagataグループ名指定のhinagata変換(hinagataServiceImpl, "02_00_JoinParentTblServiceImpl.txt", wk)
            フォルダ指定File出力("\作成先フォルダ\demo-spring-mireno\src\main\java\com\mireno\demo\service\impl", wk(2, 2) & "ServiceImpl.java", hnagata02_00_TblServiceImpl)


        Else


            Dim hnagata01_00_TblService
            Dim hnagata02_00_TblServiceImpl

            ' Non-join path: the same output names as the join path, but the plain table
            ' templates. Array rows 37 to 42 stay unset.
            hnagata01_00_TblService = hinagataグループ名指定のhinagata変換(hinagataService, "01_00_TblService.txt", wk)
            フォルダ指定File出力("\作成先フォルダ\demo-spring-mireno\src\main\java\com\mireno\demo\service", wk(2, 2) & "Service.java", hnagata01_00_TblService)


            ' Plain implementation template, filled from array rows 1 to 36 only.
            hnagata02_00_TblServiceImpl = hinagataグループ名指定のhinagata変換(hinagataServiceImpl, "02_00_TblServiceImpl.txt", wk)
            フォルダ指定File出力("\作成先フォルダ\demo-spring-mireno\src\main\java\com\mireno\demo\service\impl", wk(2, 2) & "ServiceImpl.java", hnagata02_00_TblServiceImpl)

        End If


    End Sub
    ''' <summary>
    ''' Builds the child put-variable fragment for a join parent by reading the parent's map entry
    ''' again. For each child column it emits a 02_13_01 part. If that column's code-value spec is
    ''' non-empty, it then adds either the object part 02_13_02 (spec with four dot-separated parts)
    ''' or the 02_13_03 part. Precondition: 子テーブルALLコード値指定 must have at least as many
    ''' comma-separated entries as 子テーブルALL項目, because both are indexed by the same i.
    ''' </summary>
    Private Sub メールの子設定(ByRef A02_13_variablesPutChildItmsWk As Object)

        Dim i

        ' Starts from an empty string so the joins below begin clean.
        A02_13_variablesPutChildItmsWk = "" ' 2020-09-02

        Dim p_Tbl達 As Scripting.Dictionary
        p_Tbl達 = Nothing

        ' Looked up without an Exists check. The caller invokes this only inside its Exists
        ' branch.
        p_Tbl達 = Join親テーブル達マップ(LCase(Cells(cont当テーブルID行, cont当テーブルID列)))

        Dim 子テーブルALL項目
        Dim 子テーブルALLコード値指定

        子テーブルALL項目 = Split(p_Tbl達("子テーブルALL項目"), ",")
        子テーブルALLコード値指定 = Split(p_Tbl達("子テーブルALLコード値指定"), ",")


        Dim wk6
        Dim work
        Dim DbElement達 As Scripting.Dictionary

        ' One pass per child column. Each pass can append up to two parts to the same fragment.
        For i = 0 To UBound(子テーブルALL項目)

            ' A fresh array each pass keeps array rows 4 to 6 from one column's category out of
            ' the next column's templates.
            wk6 = New Object(100, 2) {}

            wk6(1, 1) = "■{child_Prg_name}■"
            wk6(1, 2) = キャメル変換(p_Tbl達("子テーブル"), False)


            wk6(2, 1) = "■{Item_name}■"
            wk6(2, 2) = キャメル変換(子テーブルALL項目(i), True)
            wk6(3, 1) = "■{item_name}■"
            wk6(3, 2) = キャメル変換(子テーブルALL項目(i), False)

            ' Every child column gets the 01 part, whether or not it has a code-value spec.
            A02_13_variablesPutChildItmsWk = 先頭以外に改行付加(A02_13_variablesPutChildItmsWk) & hinagataグループ名指定のhinagata変換(hinagataServiceImpl, "02_13_01_variablesPutChildItm部品.txt", wk6)

            If 子テーブルALLコード値指定(i) <> "" Then


                ' Split on dots. A spec like p.q.中分類.k has UBound 3, with index 2 naming the
                ' category level and index 3 giving the DbElement達マップ key.
                work = Split(子テーブルALLコード値指定(i), ".")

                If UBound(work) = 3 Then

                    ' The element entry supplies the lower-case and capitalized display-name
                    ' markers for the chosen level.
                    DbElement達 = DbElement達マップ(work(3))

                    ' 大分類 and 中分類 are matched by name. Any other text in index 2, including 小分類,
                    ' falls through to the small-category names.
                    If work(2) = "大分類" Then
                        wk6(4, 1) = "■{ItmObj}■"
                        wk6(4, 2) = キャメル変換(子テーブルALL項目(i), True)

                        wk6(5, 1) = "■{dbEleName}■"
                        wk6(5, 2) = DbElement達("■{lrgName}■")

                        wk6(6, 1) = "■{DbEleName}■"
                        wk6(6, 2) = DbElement達("■{LrgName}■")


                    ElseIf work(2) = "中分類" Then

                        wk6(4, 1) = "■{ItmObj}■"
                        wk6(4, 2) = キャメル変換(子テーブルALL項目(i), True)

                        wk6(5, 1) = "■{dbEleName}■"
                        wk6(5, 2) = DbElement達("■{midName}■")

                        wk6(6, 1) = "■{DbEleName}■"
                        wk6(6, 2) = DbElement達("■{MidName}■")
                    Else
                        wk6(4, 1) = "■{ItmObj}■"
                        wk6(4, 2) = キャメル変換(子テーブルALL項目(i), True)

                        wk6(5, 1) = "■{dbEleName}■"
                        wk6(5, 2) = DbElement達("■{smlName}■")

                        wk6(6, 1) = "■{DbEleName}■"
                        wk6(6, 2) = DbElement達("■{SmlName}■")


                    End If




                    ' Object part, filled with the item name and the level's display names set
                    ' just above.
                    A02_13_variablesPutChildItmsWk = 先頭以外に改行付加(A02_13_variablesPutChildItmsWk) & hinagataグループ名指定のhinagata変換(hinagataServiceImpl, "02_13_02_variablesPutObjChildItm部品.txt", wk6)


                Else

                    ' A non-empty spec without exactly four parts gets the 03 part instead. An
                    ' empty spec adds nothing beyond the 01 part.
                    A02_13_variablesPutChildItmsWk = 先頭以外に改行付加(A02_13_variablesPutChildItmsWk) & hinagataグループ名指定のhinagata変換(hinagataServiceImpl, "02_13_03_variablesPutChildItm部品.txt", wk6)
                End If

            End If


        Next


    End Sub

    ''' <summary>
    ''' Walks the item rows of the active sheet from cont項目開始行 until the first blank item-ID cell
    ''' and builds every column-derived fragment the service templates need, returning each through
    ''' its ByRef parameter. The first pass counts primary-key cells and collects key fragments in
    ''' PK-number order. The second pass handles sequence setup, register and lookup argument lists,
    ''' set and put parts, image or file writes, and category-element lookups via DBエレメント項目処理. Most
    ''' list fragments are accumulated as " x," pieces and cut at the end.
    ''' </summary>
    Private Sub 項目関連作成ForTblService(ByRef A02_01_PackageRepositorysWK As Object,
                                           ByRef A02_02_privateFinalRepositorysWK As Object,
                                           ByRef A01_01_ParamPkeysWK As Object,
                                           ByRef registerDataTypeItmArgsWK As Object,
                                           ByRef A02_01_ParamPkeysWK As Object,
                                           ByRef A02_03_PKeySeqLenWK As Object,
                                           ByRef logRegisterItmsWK As Object,
                                           ByRef logRegisterItmArgsWK As Object,
                                           ByRef registerItmArgsWK As Object,
                                           ByRef A02_04_01_getDbSeq01WK As Object,
                                           ByRef A02_04_02_getDbSeq02WK As Object,
                                           ByRef logRegisterForInsUpdListFormItmArgsWK As Object,
                                           ByRef A02_05_01_flgsTrueWK As Object,
                                           ByRef A02_05_02_isCheckWK As Object,
                                           ByRef registerForInsUpdListFormItmArgsWK As Object,
                                           ByRef keyItmArgsWK As Object,
                                           ByRef logForkeyItmArgsWK As Object,
                                           ByRef findByPkForFormItmArgsWK As Object,
                                           ByRef keyItmsWK As Object,
                                           ByRef A02_06_isCheckElesWK As Object,
                                           ByRef A02_07_01_setItemsWK As Object,
                                           ByRef logUpdateFornsUpdListFormItmArgsWK As Object,
                                           ByRef getKeyItmArgsWK As Object,
                                           ByRef A02_07_02_setItemsWK As Object,
                                           ByRef A02_08_variablesPutItmsWK As Object,
                                           ByRef A02_09_01_setDbObjWk As Object,
                                           ByRef import_ObjsWK As Object,
                                           ByRef A02_10_CheckPkeyRecWk As Object,
                                           ByRef inslist_NASHIMOARIWk As Object,
                                           ByRef A02_11_ImageOrFileWriteWk As Object,
                                           ByRef findAllByOrderByWK As Object
                                           )


        Dim Item_Type

        Dim getPkeys As Object
        Dim PkeysJpn As Object

        Dim ItmKata

        Dim chk

        Dim wk1

        Dim i, j

        Dim item_Suuji
        Dim DbElement達 As Scripting.Dictionary

        Dim pkCounts
        Dim pkDir
        Dim A02_11_02_ImageOrFileWriteItemWk

        Dim registerItmArgsWKSub
        Dim registerForInsUpdListFormItmArgsWKSub
        Dim findByPkForFormItmArgsWKSub2
        Dim findByPkForFormItmArgsWKSub3

        Dim wk(100, 2)

        Dim wk3(100, 2)


        ' Resets the accumulators to empty strings. inslist_NASHIMOARIWk, A02_09_01_setDbObjWk,
        ' import_ObjsWK and A02_11_ImageOrFileWriteWk are not reset here. They start from whatever
        ' the caller passed, which in TblService作成 are fresh locals.
        A02_01_PackageRepositorysWK = "" '2020-05-22
        A02_02_privateFinalRepositorysWK = "" '2020-05-22

        A01_01_ParamPkeysWK = "" '2020-05-22

        registerDataTypeItmArgsWK = "" '2020-05-22
        A02_01_ParamPkeysWK = "" '2020-05-22
        A02_03_PKeySeqLenWK = "" '2020-05-22
        logRegisterItmsWK = "" '2020-05-22
        logRegisterItmArgsWK = "" '2020-05-22
        registerItmArgsWK = "" '2020-05-22
        A02_04_01_getDbSeq01WK = "" '2020-05-22
        A02_04_02_getDbSeq02WK = "" '2020-05-22
        logRegisterForInsUpdListFormItmArgsWK = "" '2020-05-22
        A02_05_01_flgsTrueWK = "" '2020-05-22
        A02_05_02_isCheckWK = "" '2020-05-22
        registerForInsUpdListFormItmArgsWK = "" '2020-05-22
        keyItmArgsWK = "" '2020-05-22
        logForkeyItmArgsWK = "" '2020-05-22
        findByPkForFormItmArgsWK = "" '2020-05-22

        keyItmsWK = "" '2020-05-22

        A02_06_isCheckElesWK = "" '2020-05-22
        A02_07_01_setItemsWK = "" '2020-05-22
        logUpdateFornsUpdListFormItmArgsWK = "" '2020-05-22
        getKeyItmArgsWK = "" '2020-05-22

        A02_07_02_setItemsWK = "" '2020-05-22
        A02_08_variablesPutItmsWK = "" '2020-05-22

        ' Becomes True only when the sequence column is also a primary key. It then turns the
        ' duplicate-key check part into an empty string at the end.
        item_Suuji = False

        findAllByOrderByWK = ""

        ' Primary Key の個数を求める

        pkCounts = 0
        i = cont項目開始行 ' フォームの項目は、第 10行目から！
        ' Counts rows whose trimmed PK cell is non-blank. Like every row loop here, it stops at
        ' the first empty item-ID cell, so rows after a gap are never read.
        While Cells(i, cont項目名ID列) <> ""

            If Trim(Cells(i, contPK列)) <> "" Then
                pkCounts = pkCounts + 1
            End If

            i = i + 1
        End While


        ' Pass j picks the rows whose trimmed PK cell equals j, so key fragments come out in
        ' PK-number order. For example, PK cells 2 then 1 yield the key numbered 1 first. The
        ' numbers must run from 1 up to the count: with PK cells 1 and 3, the count is 2 and the
        ' row marked 3 is never matched.
        For j = 1 To pkCounts


            wk = New Object(100, 2) {}

            i = cont項目開始行 ' フォームの項目は、第 10行目から！
            While Cells(i, cont項目名ID列) <> ""

                ' Str(j) returns the number with a leading space for its sign, e.g. " 1", so both
                ' sides are trimmed before comparing.
                If Trim(Cells(i, contPK列)) = Trim(Str(j)) Then


                    wk(1, 1) = "■{prg_name}■"
                    wk(1, 2) = キャメル変換(Cells(cont当テーブルID行, cont当テーブルID列), False) ' 制御テーブル.テーブル日本語名列


                    wk(2, 1) = "■{item_name}■"
                    wk(2, 2) = キャメル変換(Cells(i, cont項目名ID列), False)


                    wk(3, 1) = "■{Item_name}■"
                    wk(3, 2) = キャメル変換(Cells(i, cont項目名ID列), True)

                    ' BIGINT maps to Long. Anything whose first four characters are DATE, DATETIME
                    ' included, maps to Date. Every other type maps to String.
                    If Trim(Left(UCase(Cells(i, cont属性列)), 6)) = "BIGINT" Then

                        wk(4, 1) = "■{DataType}■"
                        wk(4, 2) = "Long"

                    ElseIf Trim(UCase(Left(Cells(i, cont属性列), 4))) = "DATE" Then

                        wk(4, 1) = "■{DataType}■"
                        wk(4, 2) = "Date"

                    Else
                        wk(4, 1) = "■{DataType}■"
                        wk(4, 2) = "String"
                    End If

                    '■{ItmJpnName}■　項目日本語名

                    wk(5, 1) = "■{ItmJpnName}■"
                    wk(5, 2) = Trim(Cells(i, cont項目名日本語列))

                    ' The key-parameter template is applied per key and concatenated without a
                    ' line break. Its first and last characters are cut after both passes.
                    A02_01_ParamPkeysWK = A02_01_ParamPkeysWK & hinagataグループ名指定のhinagata変換(hinagataService, "01_01_ParamPkey部品.txt", wk)

                    ' Pieces " a," and " b," become "a, b" after the final cut.
                    keyItmArgsWK = keyItmArgsWK & 文字列変換(" ■{item_name}■,", wk)

                    ' No separator is added between keys. Keys converting to X and Y give
                    ' XAscYAsc.
                    findAllByOrderByWK = findAllByOrderByWK & キャメル変換(Cells(i, cont項目名ID列), True) & "Asc"

                    ' Each key adds " x:{},", so two keys end as "x:{}, y:{}" after the cut.
                    logForkeyItmArgsWK = logForkeyItmArgsWK & 文字列変換(" ■{item_name}■:{},", wk)
                    getKeyItmArgsWK = getKeyItmArgsWK & 文字列変換(" ■{prg_name}■.get■{Item_name}■(),", wk)

                    ' getPkeys and PkeysJpn start as Nothing, which concatenation treats as empty.
                    ' They feed the duplicate-key check part at the end.
                    getPkeys = getPkeys & 文字列変換(" ■{prg_name}■Upload.get■{Item_name}■(),", wk)
                    ' Each key adds a Java concatenation piece of the form "『N』=" + pUpload.getX()
                    ' + "," +, where N is the Japanese item name. The trailing "," + is cut after
                    ' both passes.
                    PkeysJpn = PkeysJpn & 文字列変換("""『■{ItmJpnName}■』="" + ■{prg_name}■Upload.get■{Item_name}■() + "","" + ", wk)


                    ' One piece per key, joined by the image-or-file directory separator constant.
                    ' The result is used as ■{pkDir}■ in each image or file write part.
                    pkDir = pkDir & 文字列変換("■{prg_name}■1.get■{Item_name}■() + """ & C_IMAGE_OR_FILE_PK_DIR_SEPARATER & """ + ", wk)


                End If
                i = i + 1
            End While
        Next



        ' Len > 1 skips the cut when the table has no key rows. The cut length covers the
        ' separator together with its quotes and plus signs.
        If Len(pkDir) > 1 Then
            ' Each key ended with + "~" + after its getter; this cuts that separator
            ' after the last key. pkDir has to be finished here, because the item loop below
            ' copies it into every image or file part.
            pkDir = Left(pkDir, Len(pkDir) - Len(" + """ & C_IMAGE_OR_FILE_PK_DIR_SEPARATER & """ + "))
        End If

        ' 2019-07-31 Add Photo
        i = cont項目開始行 ' フォームの項目は、第 10行目から！
        ' Second pass over the same rows, now covering every column rather than only the keys.
        While Cells(i, cont項目名ID列) <> ""

            ' A fresh array per row keeps array rows 10 to 13, filled only for the sequence
            ' column, out of later rows' templates.
            wk = New Object(100, 2) {}

            wk(1, 1) = "■{prg_name}■"
            wk(1, 2) = キャメル変換(Cells(cont当テーブルID行, cont当テーブルID列), False) ' 制御テーブル.テーブル日本語名列

            wk(2, 1) = "■{Prg_name}■"
            wk(2, 2) = キャメル変換(Cells(cont当テーブルID行, cont当テーブルID列), True)

            ' The URL suffix cell is read again per row so the row's part templates can use it.
            wk(3, 1) = "■{URL_SUFFIX}■"
            wk(3, 2) = UCase(Trim(Cells(1, 15)))

            wk(4, 1) = "■{Item_name}■"
            wk(4, 2) = キャメル変換(Cells(i, cont項目名ID列), True)

            wk(5, 1) = "■{item_name}■"
            wk(5, 2) = キャメル変換(Cells(i, cont項目名ID列), False)

            ' The KeyItm markers take the same converted names as Item_name and item_name, for
            ' templates that use those marker names.
            wk(6, 1) = "■{KeyItm}■"
            wk(6, 2) = キャメル変換(Cells(i, cont項目名ID列), True)

            wk(7, 1) = "■{keyItm}■"
            wk(7, 2) = キャメル変換(Cells(i, cont項目名ID列), False)

            wk(8, 1) = "■{KeyItmLen}■"
            ' The default length of 20 is replaced by 属性の桁数算出(i) only when the type text contains
            ' "(" after its first character, e.g. VARCHAR(12). A bare type keeps 20.
            wk(8, 2) = "20"
            Item_Type = Trim(UCase(Cells(i, cont属性列)))
            If InStr(Item_Type, "(") > 1 Then
                wk(8, 2) = 属性の桁数算出(i)
            End If

            wk(9, 1) = "■{ItmJpnName}■"
            wk(9, 2) = Trim(Cells(i, cont項目名日本語列))


            ' Only the first row whose check cell starts with シーケンス is taken. Once
            ' A02_03_PKeySeqLenWK holds the template output, the emptiness test fails for later
            ' rows.
            If Cells(i, cont項目チェック内容列) <> "" And A02_03_PKeySeqLenWK = "" And Left(Cells(i, cont項目チェック内容列), 5) = "シーケンス" Then

                ' ■{02_03_PKeySeqLen}■

                If Trim(Cells(i, contPK列)) <> "" Then

                    ' Marks that the generated sequence value is itself a key, so the
                    ' duplicate-key check is left out.
                    item_Suuji = True


                End If

                A02_03_PKeySeqLenWK = hinagataグループ名指定のhinagata変換(hinagataServiceImpl, "02_03_PKeySeqLen部品.txt", wk)

                ' Array rows 10 to 13 describe the sequence layout: date-part length, count of
                ' leading characters before the number, whether a letter prefix exists (あり or なし),
                ' and the digits left for the number.
                wk(10, 1) = "■{keyItmYymmddLen}■"
                wk(11, 1) = "■{KeyItmStartMojiSu}■"
                wk(12, 1) = "■{KeyItmstartMoji}■"
                wk(13, 1) = "■{KeyItmlastNum}■"

                If Cells(i, cont項目チェック内容列) = "シーケンス(A+yymmdd+数字)" Then
                    wk(10, 2) = "6"
                    wk(11, 2) = "7"
                    wk(12, 2) = "あり"
                    ' The letter plus yymmdd takes 7 characters. With the default length 20, the
                    ' number gets 20 - 7 = 13 digits.
                    wk(13, 2) = CInt(wk(8, 2)) - 7

                ElseIf Cells(i, cont項目チェック内容列) = "シーケンス(A+yyyymmdd+数字)" Then
                    wk(10, 2) = "8"
                    wk(11, 2) = "9"
                    wk(12, 2) = "あり"
                    ' The letter plus yyyymmdd takes 9 characters, so length 20 leaves 11 digits.
                    wk(13, 2) = CInt(wk(8, 2)) - 9


                ElseIf Cells(i, cont項目チェック内容列) = "シーケンス(yyyymmdd+数字)" Then
                    wk(10, 2) = "8"
                    wk(11, 2) = "8"
                    wk(12, 2) = "なし"
                    ' yyyymmdd with no prefix takes 8 characters, so length 20 leaves 12 digits.
                    wk(13, 2) = CInt(wk(8, 2)) - 8


                ElseIf Cells(i, cont項目チェック内容列) = "シーケンス(yymmdd+数字)" Then
                    wk(10, 2) = "6"
                    wk(11, 2) = "6"
                    wk(12, 2) = "なし"
                    ' yymmdd with no prefix takes 6 characters, so length 20 leaves 14 digits.
                    wk(13, 2) = CInt(wk(8, 2)) - 6

                ElseIf Cells(i, cont項目チェック内容列) = "シーケンス(A+数字)" Then
                    wk(10, 2) = "0"
                    wk(11, 2) = "1"
                    wk(12, 2) = "あり"
                    ' A single letter prefix and no date part, so length 20 leaves 19 digits.
                    wk(13, 2) = CInt(wk(8, 2)) - 1

                ElseIf Cells(i, cont項目チェック内容列) = "シーケンス(テーブル内SEQ数字)" Then
                    wk(10, 2) = "0"
                    wk(11, 2) = "0"
                    wk(12, 2) = "なし"
                    ' A table-internal numeric sequence has no prefix, so the whole length is
                    ' digits. Check texts matching none of the six forms leave array rows 10 to 13
                    ' with markers but no values.
                    wk(13, 2) = CInt(wk(8, 2)) - 0

                End If

                ' The table-internal sequence gets the Long variants of both getDbSeq parts. All
                ' other forms get the string variants.
                If Cells(i, cont項目チェック内容列) = "シーケンス(テーブル内SEQ数字)" Then
                    A02_04_01_getDbSeq01WK = hinagataグループ名指定のhinagata変換(hinagataServiceImpl, "02_04_03_getDbSeq01Long部品.txt", wk)
                    A02_04_02_getDbSeq02WK = hinagataグループ名指定のhinagata変換(hinagataServiceImpl, "02_04_04_getDbSeq02Long部品.txt", wk)

                Else

                    A02_04_01_getDbSeq01WK = hinagataグループ名指定のhinagata変換(hinagataServiceImpl, "02_04_01_getDbSeq01部品.txt", wk)
                    A02_04_02_getDbSeq02WK = hinagataグループ名指定のhinagata変換(hinagataServiceImpl, "02_04_02_getDbSeq02部品.txt", wk)

                End If

            End If

            ' Same type mapping as the key pass, but Trim is applied before Left here, so leading
            ' spaces in the type cell do not hide BIGINT or DATE.
            ItmKata = "String"

            If Left(Trim(UCase(Cells(i, cont属性列))), 6) = "BIGINT" Then
                ItmKata = "Long"

            ElseIf Left(Trim(UCase(Cells(i, cont属性列))), 4) = "DATE" Then
                ItmKata = "Date"

            End If

            ' Columns whose Japanese name is 登録日時 or 更新日時 get new Date() in both register argument
            ' lists. They are left out of every list built in the Else branch, including the set,
            ' put and lookup parts.
            If Cells(i, cont項目名日本語列) = "登録日時" Or Cells(i, cont項目名日本語列) = "更新日時" Then
                registerItmArgsWK = registerItmArgsWK & 文字列変換(" new Date(),", wk)
                registerForInsUpdListFormItmArgsWK = registerForInsUpdListFormItmArgsWK & 文字列変換(" new Date(),", wk)
            Else


                ' A BIGINT column x adds " Long x,". The final cut turns " Long x, String y," into
                ' "Long x, String y".
                registerDataTypeItmArgsWK = registerDataTypeItmArgsWK & 文字列変換(" " & ItmKata & " " & "■{item_name}■,", wk)
                logRegisterItmsWK = logRegisterItmsWK & 文字列変換(" ■{item_name}■:{},", wk)
                logRegisterItmArgsWK = logRegisterItmArgsWK & 文字列変換(" ■{item_name}■,", wk)
                registerItmArgsWK = registerItmArgsWK & 文字列変換(" ■{item_name}■,", wk)

                ' 2020-09-12 Start

                If Cells(i, cont項目チェック内容列) <> "" And Len(Cells(i, cont項目チェック内容列)) >= 5 And Left(Cells(i, cont項目チェック内容列), 5) = "シーケンス" Then  ' 2020-09-12

                    ' A sequence column passes its locally generated value, named after the item,
                    ' instead of an upload getter.
                    logRegisterForInsUpdListFormItmArgsWK = logRegisterForInsUpdListFormItmArgsWK & 文字列変換(" ■{item_name}■,", wk)  ' 2020-09-12

                    If 属性がBIGINT(i) Then
                        registerForInsUpdListFormItmArgsWK = registerForInsUpdListFormItmArgsWK & 文字列変換(" ■{item_name}■,", wk)  ' 2020-09-12
                    Else
                        registerForInsUpdListFormItmArgsWK = registerForInsUpdListFormItmArgsWK & 文字列変換(" ■{item_name}■,", wk)  ' 2020-09-12

                    End If

                Else

                    ' Non-sequence columns take their value from the upload object's getter.
                    logRegisterForInsUpdListFormItmArgsWK = logRegisterForInsUpdListFormItmArgsWK & 文字列変換(" ■{prg_name}■Upload.get■{Item_name}■(),", wk)  ' 2020-11-10


                    If 属性がBIGINT(i) Then
                        registerForInsUpdListFormItmArgsWK = registerForInsUpdListFormItmArgsWK & 文字列変換(" ■{prg_name}■Upload.get■{Item_name}■(),", wk)  ' 2020-11-10
                    Else
                        registerForInsUpdListFormItmArgsWK = registerForInsUpdListFormItmArgsWK & 文字列変換(" ■{prg_name}■Upload.get■{Item_name}■(),", wk)  ' 2020-11-10

                    End If


                End If

                ' 2020-09-12 End
                logUpdateFornsUpdListFormItmArgsWK = logUpdateFornsUpdListFormItmArgsWK & 文字列変換(" ■{prg_name}■.get■{Item_name}■(),", wk)  ' 2020-09-12

                ' Every non-date column adds its getter to the findByPk arguments. Only the
                ' image-or-file form differs.
                If 属性がBIGINT(i) Then
                    findByPkForFormItmArgsWK = findByPkForFormItmArgsWK & 文字列変換(" ■{prg_name}■.get■{Item_name}■(),", wk)


                ElseIf Left(Cells(i, cont項目チェック内容列), Len("画像")) = "画像" Or Left(Cells(i, cont項目チェック内容列), Len("ファイル")) = "ファイル" Then

                    ' Image or file columns add the getter followed by an empty string and null,
                    ' three arguments per such column. They also switch on the inslist parameter
                    ' text.
                    findByPkForFormItmArgsWK = findByPkForFormItmArgsWK & 文字列変換(" ■{prg_name}■.get■{Item_name}■(), """", null,", wk)
                    inslist_NASHIMOARIWk = ", List<String> inslist"


                    ' Separate marker array for the write part, so the row's own array is not
                    ' disturbed for the parts still to come.
                    wk3 = New Object(100, 2) {}

                    wk3(1, 1) = "■{prg_name}■"
                    wk3(1, 2) = キャメル変換(Cells(cont当テーブルID行, cont当テーブルID列), False) ' 制御テーブル.テーブル日本語名列

                    wk3(2, 1) = "■{Item_name}■"
                    wk3(2, 2) = キャメル変換(Cells(i, cont項目名ID列), True)

                    wk3(3, 1) = "■{item_name}■"
                    wk3(3, 2) = キャメル変換(Cells(i, cont項目名ID列), False)

                    wk3(4, 1) = "■{pkDir}■"
                    wk3(4, 2) = pkDir


                    ' One write part per image or file column, joined through 先頭以外に改行付加. These
                    ' parts are wrapped into a single fragment after the loop.
                    A02_11_02_ImageOrFileWriteItemWk = 先頭以外に改行付加(A02_11_02_ImageOrFileWriteItemWk) & hinagataグループ名指定のhinagata変換(hinagataServiceImpl, "02_11_02_ImageOrFileWriteItem部品.txt", wk3)


                Else
                    findByPkForFormItmArgsWK = findByPkForFormItmArgsWK & 文字列変換(" ■{prg_name}■.get■{Item_name}■(),", wk)

                End If
                ' Primary-key columns never get setItem or isCheckEle parts.
                If Trim(Cells(i, contPK列)) = "" Then  ' 2020-01-22

                    If Cells(i, contコード値指定列) <> "" Then
                        ' A four-part spec is left to DBエレメント項目処理 below, which adds its own set
                        ' parts. Any other non-empty spec gets both setItem parts and an
                        ' isCheckEle part.
                        chk = Split(Cells(i, contコード値指定列), ".")
                        If UBound(chk) <> 3 Then


                            A02_07_01_setItemsWK = 先頭以外に改行付加(A02_07_01_setItemsWK) & hinagataグループ名指定のhinagata変換(hinagataServiceImpl, "02_07_01_01_setItem部品.txt", wk)
                            A02_07_02_setItemsWK = 先頭以外に改行付加(A02_07_02_setItemsWK) & hinagataグループ名指定のhinagata変換(hinagataServiceImpl, "02_07_02_01_setItem部品.txt", wk)


                            A02_06_isCheckElesWK = 先頭以外に改行付加(A02_06_isCheckElesWK) & hinagataグループ名指定のhinagata変換(hinagataServiceImpl, "02_06_isCheckEle部品.txt", wk)


                        End If

                    Else

                        ' An empty code-value cell gets the two setItem parts but no isCheckEle
                        ' part.
                        A02_07_01_setItemsWK = 先頭以外に改行付加(A02_07_01_setItemsWK) & hinagataグループ名指定のhinagata変換(hinagataServiceImpl, "02_07_01_01_setItem部品.txt", wk)
                        A02_07_02_setItemsWK = 先頭以外に改行付加(A02_07_02_setItemsWK) & hinagataグループ名指定のhinagata変換(hinagataServiceImpl, "02_07_02_01_setItem部品.txt", wk)

                    End If

                End If


                ' Every non-date column gets the 02_08_01 part. A code-value spec may add a second
                ' part right after it.
                A02_08_variablesPutItmsWK = 先頭以外に改行付加(A02_08_variablesPutItmsWK) & hinagataグループ名指定のhinagata変換(hinagataServiceImpl, "02_08_01_variablesPutItm部品.txt", wk)

                If Cells(i, contコード値指定列) <> "" Then
                    chk = Split(Cells(i, contコード値指定列), ".")
                    If UBound(chk) = 3 Then

                        ' Set once any column has a four-part spec and never cleared, so the
                        ' findByPk list gets a single leading null however many such columns
                        ' exist.
                        wk1 = "null,"

                        ' Index 3 of the spec is the element key. Index 2 picks which display
                        ' names below are used.
                        DbElement達 = DbElement達マップ(chk(3))

                        wk3 = New Object(100, 2) {}

                        wk3(1, 1) = "■{prg_name}■"
                        wk3(1, 2) = キャメル変換(Cells(cont当テーブルID行, cont当テーブルID列), False) ' 制御テーブル.テーブル日本語名列

                        wk3(2, 1) = "■{Item_name}■"
                        wk3(2, 2) = キャメル変換(Cells(i, cont項目名ID列), True)

                        wk3(3, 1) = "■{item_name}■"
                        wk3(3, 2) = キャメル変換(Cells(i, cont項目名ID列), False)


                        ' 大分類 and 中分類 are matched by name. Any other level text uses the
                        ' small-category names.
                        If chk(2) = "大分類" Then

                            wk3(4, 1) = "■{ItmObj}■"
                            wk3(4, 2) = キャメル変換(Cells(i, cont項目名ID列), True)

                            wk3(5, 1) = "■{dbEleName}■"
                            wk3(5, 2) = DbElement達("■{lrgName}■")

                            wk3(6, 1) = "■{DbEleName}■"
                            wk3(6, 2) = DbElement達("■{LrgName}■")


                        ElseIf chk(2) = "中分類" Then

                            wk3(4, 1) = "■{ItmObj}■"
                            wk3(4, 2) = キャメル変換(Cells(i, cont項目名ID列), True)

                            wk3(5, 1) = "■{dbEleName}■"
                            wk3(5, 2) = DbElement達("■{midName}■")

                            wk3(6, 1) = "■{DbEleName}■"
                            wk3(6, 2) = DbElement達("■{MidName}■")
                        Else
                            wk3(4, 1) = "■{ItmObj}■"
                            wk3(4, 2) = キャメル変換(Cells(i, cont項目名ID列), True)

                            wk3(5, 1) = "■{dbEleName}■"
                            wk3(5, 2) = DbElement達("■{smlName}■")

                            wk3(6, 1) = "■{DbEleName}■"
                            wk3(6, 2) = DbElement達("■{SmlName}■")


                        End If

                        ' Object put part for the category column, using the display names chosen
                        ' just above.
                        A02_08_variablesPutItmsWK = 先頭以外に改行付加(A02_08_variablesPutItmsWK) & hinagataグループ名指定のhinagata変換(hinagataServiceImpl, "02_08_02_variablesPutObjItm部品.txt", wk3)

                        ' Repository lookups go into the two Sub accumulators so they can be
                        ' appended after all plain arguments. The Sub2 and Sub3 strings likewise
                        ' go after the trimmed findByPk list.
                        Call DBエレメント項目処理(chk, A02_01_PackageRepositorysWK, A02_02_privateFinalRepositorysWK,
                                       registerItmArgsWKSub, registerForInsUpdListFormItmArgsWKSub, A02_05_01_flgsTrueWK,
                                       A02_05_02_isCheckWK, A02_07_01_setItemsWK, A02_07_02_setItemsWK,
                                       A02_09_01_setDbObjWk, findByPkForFormItmArgsWKSub2, findByPkForFormItmArgsWKSub3,
                                       import_ObjsWK)

                    Else
                        ' Non-empty specs without four parts get the 03 put part instead.
                        A02_08_variablesPutItmsWK = 先頭以外に改行付加(A02_08_variablesPutItmsWK) & hinagataグループ名指定のhinagata変換(hinagataServiceImpl, "02_08_03_variablesPutItm部品.txt", wk)

                    End If
                End If

            End If

            i = i + 1

        End While
        ' Wraps all image or file write parts in one outer part. With no such column,
        ' A02_11_ImageOrFileWriteWk is never assigned.
        If Len(A02_11_02_ImageOrFileWriteItemWk) > 1 Then
            wk3 = New Object(100, 2) {}

            wk3(1, 1) = "■{prg_name}■"
            wk3(1, 2) = キャメル変換(Cells(cont当テーブルID行, cont当テーブルID列), False) ' 制御テーブル.テーブル日本語名列

            wk3(2, 1) = "■{02_11_02_ImageOrFileWriteItem}■"
            wk3(2, 2) = A02_11_02_ImageOrFileWriteItemWk


            ' The wrapped result fills ■{02_11_ImageOrFileWrite}■ in the service implementation.
            A02_11_ImageOrFileWriteWk = hinagataグループ名指定のhinagata変換(hinagataServiceImpl, "02_11_ImageOrFileWrite部品.txt", wk3)

        End If

        ' Appended before the comma cut. Each lookup piece ends with a comma, so the cut below
        ' removes exactly one comma from whichever piece ends the list.
        registerItmArgsWK = registerItmArgsWK & registerItmArgsWKSub
        registerForInsUpdListFormItmArgsWK = registerForInsUpdListFormItmArgsWK & registerForInsUpdListFormItmArgsWKSub
        ' The leading null, if any, goes first, and then the single trailing comma is cut. No Mid
        ' follows, so the first argument's leading space stays.
        findByPkForFormItmArgsWK = wk1 & findByPkForFormItmArgsWK

        If Len(findByPkForFormItmArgsWK) > 1 Then
            findByPkForFormItmArgsWK = Left(findByPkForFormItmArgsWK, Len(findByPkForFormItmArgsWK) - 1)

        End If

        ' Sub2 and Sub3 pieces each start with ", ", so they are added after the cut and need no
        ' trimming.
        findByPkForFormItmArgsWK = findByPkForFormItmArgsWK & findByPkForFormItmArgsWKSub2 & findByPkForFormItmArgsWKSub3

        ' The same cut is applied to each list below: drop the last character, then the first. "
        ' a, b," becomes "a, b". Lists of length 0 or 1 are left as they are.
        If Len(registerItmArgsWK) > 1 Then
            registerItmArgsWK = Left(registerItmArgsWK, Len(registerItmArgsWK) - 1)
            registerItmArgsWK = Mid(registerItmArgsWK, 2)
        End If

        If Len(logRegisterForInsUpdListFormItmArgsWK) > 1 Then
            logRegisterForInsUpdListFormItmArgsWK = Left(logRegisterForInsUpdListFormItmArgsWK, Len(logRegisterForInsUpdListFormItmArgsWK) - 1)
            logRegisterForInsUpdListFormItmArgsWK = Mid(logRegisterForInsUpdListFormItmArgsWK, 2)
        End If

        If Len(registerForInsUpdListFormItmArgsWK) > 1 Then
            registerForInsUpdListFormItmArgsWK = Left(registerForInsUpdListFormItmArgsWK, Len(registerForInsUpdListFormItmArgsWK) - 1)
            registerForInsUpdListFormItmArgsWK = Mid(registerForInsUpdListFormItmArgsWK, 2)
        End If

        If Len(registerDataTypeItmArgsWK) > 1 Then
            registerDataTypeItmArgsWK = Left(registerDataTypeItmArgsWK, Len(registerDataTypeItmArgsWK) - 1)
            registerDataTypeItmArgsWK = Mid(registerDataTypeItmArgsWK, 2)
        End If

        If Len(logRegisterItmsWK) > 1 Then
            logRegisterItmsWK = Left(logRegisterItmsWK, Len(logRegisterItmsWK) - 1)
            logRegisterItmsWK = Mid(logRegisterItmsWK, 2)
        End If

        If Len(logRegisterItmArgsWK) > 1 Then
            logRegisterItmArgsWK = Left(logRegisterItmArgsWK, Len(logRegisterItmArgsWK) - 1)
            logRegisterItmArgsWK = Mid(logRegisterItmArgsWK, 2)
        End If

        If Len(logUpdateFornsUpdListFormItmArgsWK) > 1 Then
            logUpdateFornsUpdListFormItmArgsWK = Left(logUpdateFornsUpdListFormItmArgsWK, Len(logUpdateFornsUpdListFormItmArgsWK) - 1)
            logUpdateFornsUpdListFormItmArgsWK = Mid(logUpdateFornsUpdListFormItmArgsWK, 2)
        End If


        ' Trimmed once here and then copied, so both key-parameter markers receive identical text.
        If Len(A02_01_ParamPkeysWK) > 1 Then
            A02_01_ParamPkeysWK = Left(A02_01_ParamPkeysWK, Len(A02_01_ParamPkeysWK) - 1)
            A02_01_ParamPkeysWK = Mid(A02_01_ParamPkeysWK, 2)

        End If
        ' Copied after trimming, so the 01_01 marker never sees the raw pieces.
        A01_01_ParamPkeysWK = A02_01_ParamPkeysWK


        If Len(keyItmArgsWK) > 1 Then
            keyItmArgsWK = Left(keyItmArgsWK, Len(keyItmArgsWK) - 1)
            keyItmArgsWK = Mid(keyItmArgsWK, 2)
        End If


        If Len(logForkeyItmArgsWK) > 1 Then
            logForkeyItmArgsWK = Left(logForkeyItmArgsWK, Len(logForkeyItmArgsWK) - 1)
            logForkeyItmArgsWK = Mid(logForkeyItmArgsWK, 2)
        End If

        If Len(getKeyItmArgsWK) > 1 Then
            getKeyItmArgsWK = Left(getKeyItmArgsWK, Len(getKeyItmArgsWK) - 1)
            getKeyItmArgsWK = Mid(getKeyItmArgsWK, 2)
        End If

        ' The upload-getter key list gets the same last-and-first cut as the other lists.
        If Len(getPkeys) > 1 Then
            getPkeys = Left(getPkeys, Len(getPkeys) - 1)
            getPkeys = Mid(getPkeys, 2)
        End If

        ' Cuts the "," + text, 6 characters, after the last key. Unlike the other lists, the start
        ' is kept.
        If Len(PkeysJpn) > 1 Then
            PkeysJpn = Left(PkeysJpn, Len(PkeysJpn) - Len(""","" + "))
        End If

        ' With a key generated by sequence, no duplicate-key check part is produced.
        If item_Suuji = True Then
            A02_10_CheckPkeyRecWk = "" ' 2020-02-12
        Else


            wk3 = New Object(100, 2) {}

            wk3(1, 1) = "■{getPkeys}■"
            wk3(1, 2) = getPkeys


            wk3(2, 1) = "■{PkeysJpn}■"
            wk3(2, 2) = PkeysJpn

            ' The check part receives only the two key markers in its own fresh array.
            A02_10_CheckPkeyRecWk = hinagataグループ名指定のhinagata変換(hinagataServiceImpl, "02_10_CheckPkeyRec部品.txt", wk3)

        End If


    End Sub


    ''' <summary>
    ''' Adds the lookup fragments for one column whose code-value spec has four dot-separated parts.
    ''' エレメント名 is that split array: index 2 is the column's category level, and index 3 is the key
    ''' into DbElement達マップ and テーブル内DbElement達マップ. Key ids, PK flags and key-check settings come
    ''' from the table-level entry, while table names and display names come from the element entry.
    ''' Every output parameter is appended to and never reset, so the caller's accumulators keep
    ''' pieces from earlier columns.
    ''' </summary>
    Private Sub DBエレメント項目処理(ByRef エレメント名,
                                           ByRef A02_01_PackageRepositorysWK,
                                           ByRef A02_02_privateFinalRepositorysWK,
                                           ByRef registerItmArgsWKSub,
                                           ByRef registerForInsUpdListFormItmArgsWKSub,
                                           ByRef A02_05_01_flgsTrueWK,
                                           ByRef A02_05_02_isCheckWK,
                                           ByRef A02_07_01_setItemsWK,
                                           ByRef A02_07_02_setItemsWK,
                                           ByRef A02_09_01_setDbObjWk,
                                           ByRef findByPkForFormItmArgsWKSub2,
                                           ByRef findByPkForFormItmArgsWKSub3,
                                           ByRef import_ObjsWK
                                           )


        Dim 項目分類
        Dim エレメントキー
        Dim wk3(100, 2)
        Dim DbElement達 As Scripting.Dictionary
        Dim 分類WK
        Dim テーブル内DbElement達 As Scripting.Dictionary

        項目分類 = エレメント名(2)
        エレメントキー = エレメント名(3)

        ' Both maps are read with the same key from index 3 of the spec.
        DbElement達 = DbElement達マップ(エレメントキー)
        テーブル内DbElement達 = テーブル内DbElement達マップ(エレメントキー)

        分類WK = テーブル内DbElement達("分類WK")
        wk3 = New Object(100, 2) {}

        wk3(1, 1) = "■{prg_name}■"
        wk3(1, 2) = キャメル変換(Cells(cont当テーブルID行, cont当テーブルID列), False) ' 制御テーブル.テーブル日本語名列

        ' Level fields are cumulative: 大分類 fills only the large-category fields, 中分類 adds the
        ' middle ones, and 小分類 adds the small ones. A column whose 項目分類 is deeper than the table's
        ' 分類WK leaves those placeholders unset.
        If 分類WK = "大分類" Or 分類WK = "中分類" Or 分類WK = "小分類" Then

            wk3(5, 1) = "■{LrgKeyNm}■"
            wk3(5, 2) = テーブル内DbElement達("■{LrgKeyNm}■")

            wk3(6, 1) = "■{lrgKeyId}■"
            wk3(6, 2) = テーブル内DbElement達("■{lrgKeyId}■")

            wk3(7, 1) = "■{LrgKeyId}■"
            wk3(7, 2) = テーブル内DbElement達("■{LrgKeyId}■")

            ' Table names come from the element entry. ■{DBLrgKeyId}■ is the element's own key id,
            ' distinct from ■{LrgKeyId}■, which comes from this table's entry.
            wk3(8, 1) = "■{LrgTbl}■"
            wk3(8, 2) = DbElement達("■{LrgTbl}■")

            wk3(9, 1) = "■{lrgTbl}■"
            wk3(9, 2) = DbElement達("■{lrgTbl}■")

            wk3(10, 1) = "■{DBLrgKeyId}■"
            wk3(10, 2) = DbElement達("■{LrgKeyId}■")

        End If

        If 分類WK = "中分類" Or 分類WK = "小分類" Then
            '　開発_2021-10-14

            wk3(11, 1) = "■{MidKeyNm}■"
            wk3(11, 2) = テーブル内DbElement達("■{MidKeyNm}■")

            wk3(12, 1) = "■{midKeyId}■"
            wk3(12, 2) = テーブル内DbElement達("■{midKeyId}■")

            wk3(13, 1) = "■{MidKeyId}■"
            wk3(13, 2) = テーブル内DbElement達("■{MidKeyId}■")


            wk3(14, 1) = "■{MidTbl}■"
            wk3(14, 2) = DbElement達("■{MidTbl}■")

            wk3(15, 1) = "■{midTbl}■"
            wk3(15, 2) = DbElement達("■{midTbl}■")

            wk3(16, 1) = "■{DBMidKeyId}■"
            wk3(16, 2) = DbElement達("■{MidKeyId}■")

        End If
        If 分類WK = "小分類" Then


            wk3(17, 1) = "■{SmlKeyNm}■"
            wk3(17, 2) = テーブル内DbElement達("■{SmlKeyNm}■")

            wk3(18, 1) = "■{smlKeyId}■"
            wk3(18, 2) = テーブル内DbElement達("■{smlKeyId}■")

            wk3(19, 1) = "■{SmlKeyId}■"
            wk3(19, 2) = テーブル内DbElement達("■{SmlKeyId}■")

            wk3(20, 1) = "■{SmlTbl}■"
            wk3(20, 2) = DbElement達("■{SmlTbl}■")

            wk3(21, 1) = "■{smlTbl}■"
            wk3(21, 2) = DbElement達("■{smlTbl}■")

            wk3(22, 1) = "■{DBSmlKeyId}■"
            wk3(22, 2) = DbElement達("■{SmlKeyId}■")

        End If

        ' A 大分類 column looks up its repository by one key, so findByPrimaryKey gets the large key
        ' id only.
        If 項目分類 = "大分類" Then

            wk3(2, 1) = "■{keyId}■"
            wk3(2, 2) = テーブル内DbElement達("■{lrgKeyId}■")

            wk3(3, 1) = "■{Tbl}■"
            wk3(3, 2) = DbElement達("■{LrgTbl}■")

            wk3(4, 1) = "■{tbl}■"
            wk3(4, 2) = DbElement達("■{lrgTbl}■")

            A02_01_PackageRepositorysWK = 先頭以外に改行付加(A02_01_PackageRepositorysWK) & hinagataグループ名指定のhinagata変換(hinagataServiceImpl, "02_01_PackageRepository部品.txt", wk3)
            A02_02_privateFinalRepositorysWK = 先頭以外に改行付加(A02_02_privateFinalRepositorysWK) & hinagataグループ名指定のhinagata変換(hinagataServiceImpl, "02_02_privateFinalRepository部品.txt", wk3)

            ' Each lookup piece starts on a new line indented by five tabs and ends with a comma.
            ' The caller's final cut removes the comma of the last piece.
            registerItmArgsWKSub = registerItmArgsWKSub & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab &
                                    文字列変換(" ■{tbl}■Repository.findByPrimaryKey(■{lrgKeyId}■),", wk3)
            ' Insert-list variant of the same lookup, using this table's upload getter for the
            ' large key id.
            registerForInsUpdListFormItmArgsWKSub = registerForInsUpdListFormItmArgsWKSub & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab &
                                    文字列変換(" ■{tbl}■Repository.findByPrimaryKey(" & IIf(属性BIGINT確認(DbElement達("■{LrgTblZokusei}■")) = True,
                                              "■{prg_name}■Upload.get■{LrgKeyId}■()),", "■{prg_name}■Upload.get■{LrgKeyId}■()),"), wk3)


            ' Large and middle levels add a flgsTrue part. The isCheck and set parts use the
            ' large-level template variants.
            A02_05_01_flgsTrueWK = 先頭以外に改行付加(A02_05_01_flgsTrueWK) & hinagataグループ名指定のhinagata変換(hinagataServiceImpl, "02_05_01_flgsTrue部品.txt", wk3)
            A02_05_02_isCheckWK = 先頭以外に改行付加(A02_05_02_isCheckWK) & hinagataグループ名指定のhinagata変換(hinagataServiceImpl, "02_05_02_01_isCheckLrg部品.txt", wk3)

            A02_07_01_setItemsWK = 先頭以外に改行付加(A02_07_01_setItemsWK) & hinagataグループ名指定のhinagata変換(hinagataServiceImpl, "02_07_01_02_setDbLrgObj部品.txt", wk3)
            A02_07_02_setItemsWK = 先頭以外に改行付加(A02_07_02_setItemsWK) & hinagataグループ名指定のhinagata変換(hinagataServiceImpl, "02_07_02_02_setDbLrgObj部品.txt", wk3)

            ' A non-blank LrgKeyPk entry adds three things: the setDbObj part, an Obj() getter
            ' argument for findByPk, and an entity import line.
            If テーブル内DbElement達("■{LrgKeyPk}■") <> "" Then


                A02_09_01_setDbObjWk = 先頭以外に改行付加(A02_09_01_setDbObjWk) & hinagataグループ名指定のhinagata変換(hinagataServiceImpl, "02_09_01_01_setDbLrgObj部品.txt", wk3)
                ' For a table converting to p and key id K, this appends ", p.getKObj()".
                findByPkForFormItmArgsWKSub2 = findByPkForFormItmArgsWKSub2 & ", " & キャメル変換(Cells(cont当テーブルID行, cont当テーブルID列), False) & ".get" & テーブル内DbElement達("■{LrgKeyId}■") & "Obj()"
                import_ObjsWK = import_ObjsWK & "import com.mireno.demo.entity." & DbElement達("■{LrgTbl}■") & ";" & vbCrLf

            End If

            ' Only for the key-check value 検索・入力Ajax. It appends a Java conditional that yields an
            ' empty string when the Obj() getter result is empty, and otherwise the element's name
            ' getter.
            If テーブル内DbElement達("■{LrgKeyChk}■") = "検索・入力Ajax" Then

                findByPkForFormItmArgsWKSub3 = findByPkForFormItmArgsWKSub3 & 文字列変換(", ObjectUtils.isEmpty(■{prg_name}■.get■{LrgKeyId}■Obj())?"""":■{prg_name}■.get■{LrgKeyId}■Obj().get" & DbElement達("■{LrgName}■") & "()", wk3)
            End If

        End If

        ' A 中分類 column looks up its repository by the large and middle key ids together.
        If 項目分類 = "中分類" Then

            wk3(2, 1) = "■{keyId}■"
            wk3(2, 2) = テーブル内DbElement達("■{midKeyId}■")

            wk3(3, 1) = "■{Tbl}■"
            wk3(3, 2) = DbElement達("■{MidTbl}■")

            wk3(4, 1) = "■{tbl}■"
            wk3(4, 2) = DbElement達("■{midTbl}■")


            A02_01_PackageRepositorysWK = 先頭以外に改行付加(A02_01_PackageRepositorysWK) & hinagataグループ名指定のhinagata変換(hinagataServiceImpl, "02_01_PackageRepository部品.txt", wk3)
            A02_02_privateFinalRepositorysWK = 先頭以外に改行付加(A02_02_privateFinalRepositorysWK) & hinagataグループ名指定のhinagata変換(hinagataServiceImpl, "02_02_privateFinalRepository部品.txt", wk3)


            ' The register lookup passes both key ids in large-then-middle order.
            registerItmArgsWKSub = registerItmArgsWKSub & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & 文字列変換(" ■{tbl}■Repository.findByPrimaryKey(■{lrgKeyId}■,■{midKeyId}■),", wk3)


            ' Insert-list variant, passing the upload getters of the large and middle key ids in
            ' that order.
            registerForInsUpdListFormItmArgsWKSub = registerForInsUpdListFormItmArgsWKSub & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab &
                                                        文字列変換(" ■{tbl}■Repository.findByPrimaryKey(" & IIf(属性BIGINT確認(DbElement達("■{LrgTblZokusei}■")) = True, "■{prg_name}■Upload.get■{LrgKeyId}■(),", "■{prg_name}■Upload.get■{LrgKeyId}■(),") &
                                                         IIf(属性BIGINT確認(DbElement達("■{MidTblZokusei}■")) = True, "■{prg_name}■Upload.get■{MidKeyId}■()),", "■{prg_name}■Upload.get■{MidKeyId}■()),"), wk3)

            A02_05_01_flgsTrueWK = 先頭以外に改行付加(A02_05_01_flgsTrueWK) & hinagataグループ名指定のhinagata変換(hinagataServiceImpl, "02_05_01_flgsTrue部品.txt", wk3)
            A02_05_02_isCheckWK = 先頭以外に改行付加(A02_05_02_isCheckWK) & hinagataグループ名指定のhinagata変換(hinagataServiceImpl, "02_05_02_02_isCheckLrgMid部品.txt", wk3)

            A02_07_01_setItemsWK = 先頭以外に改行付加(A02_07_01_setItemsWK) & hinagataグループ名指定のhinagata変換(hinagataServiceImpl, "02_07_01_03_setDbLrgMidObj部品.txt", wk3)
            A02_07_02_setItemsWK = 先頭以外に改行付加(A02_07_02_setItemsWK) & hinagataグループ名指定のhinagata変換(hinagataServiceImpl, "02_07_02_03_setDbLrgMidObj部品.txt", wk3)

            ' Adds the middle-level setDbObj part, the findByPk Obj() argument and the entity
            ' import, like the large level.
            If テーブル内DbElement達("■{MidKeyPk}■") <> "" Then

                A02_09_01_setDbObjWk = 先頭以外に改行付加(A02_09_01_setDbObjWk) & hinagataグループ名指定のhinagata変換(hinagataServiceImpl, "02_09_01_02_setDbLrgMidObj部品.txt", wk3)
                findByPkForFormItmArgsWKSub2 = findByPkForFormItmArgsWKSub2 & ", " & キャメル変換(Cells(cont当テーブルID行, cont当テーブルID列), False) & ".get" & テーブル内DbElement達("■{MidKeyId}■") & "Obj()"
                import_ObjsWK = import_ObjsWK & "import com.mireno.demo.entity." & DbElement達("■{MidTbl}■") & ";" & vbCrLf

            End If

            If テーブル内DbElement達("■{MidKeyChk}■") = "検索・入力Ajax" Then

                findByPkForFormItmArgsWKSub3 = findByPkForFormItmArgsWKSub3 & 文字列変換(", ObjectUtils.isEmpty(■{prg_name}■.get■{MidKeyId}■Obj())?"""":■{prg_name}■.get■{MidKeyId}■Obj().get" & DbElement達("■{MidName}■") & "()", wk3)

            End If

        End If

        ' A 小分類 column passes three key ids. It adds isCheck and set parts like the other levels,
        ' but no flgsTrue part is produced at this level.
        If 項目分類 = "小分類" Then

            wk3(2, 1) = "■{keyId}■"
            wk3(2, 2) = テーブル内DbElement達("■{smlKeyId}■")

            wk3(3, 1) = "■{Tbl}■"
            wk3(3, 2) = DbElement達("■{SmlTbl}■")

            wk3(4, 1) = "■{tbl}■"
            wk3(4, 2) = DbElement達("■{smlTbl}■")


            A02_01_PackageRepositorysWK = 先頭以外に改行付加(A02_01_PackageRepositorysWK) & hinagataグループ名指定のhinagata変換(hinagataServiceImpl, "02_01_PackageRepository部品.txt", wk3)
            A02_02_privateFinalRepositorysWK = 先頭以外に改行付加(A02_02_privateFinalRepositorysWK) & hinagataグループ名指定のhinagata変換(hinagataServiceImpl, "02_02_privateFinalRepository部品.txt", wk3)

            registerItmArgsWKSub = registerItmArgsWKSub & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab &
                                        文字列変換(" ■{tbl}■Repository.findByPrimaryKey(■{lrgKeyId}■,■{midKeyId}■,■{smlKeyId}■),", wk3)
            registerForInsUpdListFormItmArgsWKSub = registerForInsUpdListFormItmArgsWKSub & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab &
                                                        文字列変換(" ■{tbl}■Repository.findByPrimaryKey(" & IIf(属性BIGINT確認(DbElement達("■{LrgTblZokusei}■")) = True, "■{prg_name}■Upload.get■{LrgKeyId}■(),", "■{prg_name}■Upload.get■{LrgKeyId}■(),") &
                                                            IIf(属性BIGINT確認(DbElement達("■{MidTblZokusei}■")) = True, "■{prg_name}■Upload.get■{MidKeyId}■(),", "■{prg_name}■Upload.get■{MidKeyId}■(),") &
                                                            IIf(属性BIGINT確認(DbElement達("■{SmlTblZokusei}■")) = True, "■{prg_name}■Upload.get■{SmlKeyId}■()),", "■{prg_name}■Upload.get■{SmlKeyId}■()),"), wk3)


            A02_05_02_isCheckWK = 先頭以外に改行付加(A02_05_02_isCheckWK) & hinagataグループ名指定のhinagata変換(hinagataServiceImpl, "02_05_02_03_isCheckLrgMidSml部品.txt", wk3)

            A02_07_01_setItemsWK = 先頭以外に改行付加(A02_07_01_setItemsWK) & hinagataグループ名指定のhinagata変換(hinagataServiceImpl, "02_07_01_04_setDbLrgMidSmlObj部品.txt", wk3)
            A02_07_02_setItemsWK = 先頭以外に改行付加(A02_07_02_setItemsWK) & hinagataグループ名指定のhinagata変換(hinagataServiceImpl, "02_07_02_04_setDbLrgMidSmlObj部品.txt", wk3)

            ' Small-level counterpart of the PK-flag block: setDbObj part, findByPk Obj() argument
            ' and entity import line.
            If テーブル内DbElement達("■{SmlKeyPk}■") <> "" Then
                A02_09_01_setDbObjWk = 先頭以外に改行付加(A02_09_01_setDbObjWk) & hinagataグループ名指定のhinagata変換(hinagataServiceImpl, "02_09_01_03_setDbLrgMidSmlObj部品.txt", wk3)
                findByPkForFormItmArgsWKSub2 = findByPkForFormItmArgsWKSub2 & ", " & キャメル変換(Cells(cont当テーブルID行, cont当テーブルID列), False) & ".get" & テーブル内DbElement達("■{SmlKeyId}■") & "Obj()"
                import_ObjsWK = import_ObjsWK & "import com.mireno.demo.entity." & DbElement達("■{SmlTbl}■") & ";" & vbCrLf
            End If

            ' Adds the empty-or-name conditional for the small element's display name when the key
            ' check is 検索・入力Ajax.
            If テーブル内DbElement達("■{SmlKeyChk}■") = "検索・入力Ajax" Then
                findByPkForFormItmArgsWKSub3 = findByPkForFormItmArgsWKSub3 & 文字列変換(", ObjectUtils.isEmpty(■{prg_name}■.get■{SmlKeyId}■Obj())?"""":■{prg_name}■.get■{SmlKeyId}■Obj().get" & DbElement達("■{SmlName}■") & "()", wk3)

            End If

        End If

    End Sub

End Class
