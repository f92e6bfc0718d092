''' <summary>
''' Generates a complete Spring project in one run. It first replaces the output folder with a fresh
''' copy of the template folder, then builds the DDL and shared templates and fills the global
''' element dictionaries and the Join parent and child dictionaries. Next it walks every table sheet
''' and writes that table's program files. Last, it merges the two message strings, passed by
''' reference through every table's form generation, into a single messages.properties. For each
''' table, writePgmOtasuke reads the display constants, runs the layer generators, and rebuilds
''' module-level row-index arrays and C_TDインデントデータ; the view generators called at its end run after
''' these are rebuilt. アクティブシートIDX is switched to a Join child sheet only while that child's maps
''' are built, then restored.
''' </summary>
Module Module1_一気にPGM作成Otaasuke
#Disable Warning BC42105 ' 関数が値をすべての制御パスで返しません
    ''' <summary>
    ''' Any exception is written to sw with its message and stack trace and then rethrown, so a
    ''' failure on one table stops the run and leaves later tables and messages.properties
    ''' unwritten.
    ''' </summary>
    Sub 一気にPGM作成(ByVal sw As System.IO.StreamWriter)

        ' These two values are passed ByRef to writePgmOtasuke for every table, so each table's
        ' form generation works on the same pair. They are written out only once, after the loop.
        Dim messagesProperties1 As Object
        Dim messagesProperties2 As Object
        ' Column 1 holds a placeholder token and column 2 its replacement text; only rows 1 and 2
        ' are filled, at the end of the run.
        Dim messages_propertiesの後半の文字列(100, 2) As String

        Try

            Dim FSO As Scripting.FileSystemObject = New Scripting.FileSystemObject

            'コードフォルダを削除、同じ名前のテンプレートフォルダを新規作成しコピーする。コピー先の追加はコードフォルダ追加なので上書きするしかない。
            FSO.DeleteFolder(ActiveWorkbookPathを編集() & "\作成先フォルダ\demo-spring-mireno")
            FSO.GetFolder(ActiveWorkbookPathを編集() & "\作成先フォルダ\demo-spring-mireno_元ネタ削除後_最新").Copy(ActiveWorkbookPathを編集() & "\作成先フォルダ\demo-spring-mireno")

            MsgAndFile("以下を一気に実行します。" & vbLf & "DDL文作成、" & vbLf & "templateなど、" & vbLf & "全テーブルを対象にPGM自動作成", sw, MessageBoxIcon.Information)

            ''ダミー （hinagataResources() のセットだけが目的）
            hinagataReadAll("DUMMY")

            ''DDL文を作成。
            Call New DDL文作成Otaasuke().DDL文作成()
            MsgAndFile("DDL文を作成しました。", sw, MessageBoxIcon.Information)

            ''ログインhtml
            Call New templateなどOtaasuke().templateなど_()

            ''Elements.java、DbElements.java。Templates。Resources等を作成する。
            MsgAndFile("「login.html」「header.html」「template.html」「footer.html」「side.html」「Elements.java」「DbElements.java関連」などを作成しました。", sw, MessageBoxIcon.Information)

            'DbElement達マップ 作成  ----------- 
            DbElement達マップ = Nothing
            ' Recreated on every run so that no entries from an earlier run remain before
            ' DbElementsマップ作成 fills it.
            DbElement達マップ = New Scripting.Dictionary()
            テーブル内通常Element項目名達マップ = Nothing
            テーブル内通常Element項目名達マップ = New Scripting.Dictionary()
            Call New DbElementsマップ作成().DbElementsマップ作成(DbElement達マップ)

            Dim テーブル内DbElement達マップ作成c1kai As テーブル内DbElement達マップ作成 = New テーブル内DbElement達マップ作成
            ' StrConv Narrow turns full-width characters into half-width and LCase lowers the
            ' case, so entries such as "ＴＢＬ_Ａ" and "tbl_a" become the same string; the value is
            ' set before the Join maps are built.
            C_JOIN_TABLES = LCase(StrConv(CellsForコンスタント(const親子設定行, const親子設定列), VbStrConv.Narrow))
            Dim Joinテーブル達マップ作成c1kai As Joinテーブル達マップ作成 = New Joinテーブル達マップ作成
            Join親テーブル達マップ = Nothing
            Join親テーブル達マップ = New Scripting.Dictionary()
            Join子テーブル達マップ = Nothing
            Join子テーブル達マップ = New Scripting.Dictionary()
            ' Both dictionaries are filled in one call; the parent map is later looked up by the
            ' lower-cased table ID of each sheet.
            Call Joinテーブル達マップ作成c1kai.Joinテーブル達マップ作成(Join親テーブル達マップ, Join子テーブル達マップ)


            '            For アクティブシートIDX = 1 To sh.Count でもいいが、スキップがあるのでシート名にてLoopする。
            Dim シートIDX As Object
            Dim addC1kai, addC2kai As Object
            '//////////////////////////////////////////////////////////////////////////
            'Loop（対象テーブル）
            For シートIDX = 1 To UBound(シート配列達)
                ' These four sheets hold documentation and settings rather than table definitions,
                ' so they produce no program.
                If シート名配列達(シートIDX) = "ReadMe" Or
                    シート名配列達(シートIDX) = "コード一覧表" Or
                    シート名配列達(シートIDX) = "★ひな形★" Or
                    シート名配列達(シートIDX) = "★TOOL用コンスタント★" Then

                    '           なにもしない。
                Else
                    ' A sheet is processed only when both the schema name cell and the table name
                    ' cell are non-blank after trimming; otherwise it is silently skipped.
                    If Trim(LCase(CellsOnIDX(シートIDX, cont当スキーマ名行, cont当スキーマ名列))) <> "" And Trim(LCase(CellsOnIDX(シートIDX, cont当テーブル名行, cont当テーブル名列))) <> "" Then
                        ''テーブル物理名、テーブル論理名、両方が入っている場合のみ有効とする。
                        アクティブシートIDX = シートIDX

                        ' These two values are used only in the completion message for this table.
                        addC1kai = Trim(LCase(CellsOnIDX(シートIDX, cont当スキーマ名行, cont当スキーマ名列)))
                        addC2kai = Trim(LCase(CellsOnIDX(シートIDX, cont当テーブル名行, cont当テーブル名列)))

                        ''テーブル内DbElement達マップ 
                        テーブル内DbElement達マップ = Nothing
                        テーブル内DbElement達マップ = New Scripting.Dictionary()
                        テーブル内通常Element項目名達マップ = Nothing
                        テーブル内通常Element項目名達マップ = New Scripting.Dictionary()

                        ' The per-table maps are rebuilt for every sheet so no elements carry over
                        ' from the previous table; False marks an ordinary table, while the Join
                        ' child call below passes True.
                        Call テーブル内DbElement達マップ作成c1kai.テーブル内DbElement達マップ作成(テーブル内DbElement達マップ, テーブル内通常Element項目名達マップ, False)

                        If Join親テーブル達マップ.Exists(LCase(Cells(cont当テーブルID行, cont当テーブルID列))) Then
                            '子テーブルを含むJoin時
                            Dim add子マップ As Scripting.Dictionary = Nothing
                            ' The parent entry is itself a dictionary; its "子テーブルシート名" value is
                            ' turned into a sheet index through シートIDXMap, so the child maps are
                            ' built while the child sheet is active.
                            add子マップ = Join親テーブル達マップ.Item(LCase(Cells(cont当テーブルID行, cont当テーブルID列)))
                            アクティブシートIDX = シートIDXMap.Item(add子マップ.Item("子テーブルシート名"))

                            JoinC_テーブル内DbElement達マップ = Nothing
                            JoinC_テーブル内DbElement達マップ = New Scripting.Dictionary()
                            JoinC_テーブル内通常Element項目名達マップ = Nothing
                            JoinC_テーブル内通常Element項目名達マップ = New Scripting.Dictionary()
                            Call テーブル内DbElement達マップ作成c1kai.テーブル内DbElement達マップ作成(JoinC_テーブル内DbElement達マップ, JoinC_テーブル内通常Element項目名達マップ, True)

                            アクティブシートIDX = シートIDX

                        End If

                        ' Run with アクティブシートIDX back on the parent sheet, so the parent table's
                        ' files are generated.
                        writePgmOtasuke(messagesProperties1, messagesProperties2)

                        MsgAndFile("「" & addC1kai & "." & addC2kai & "」テーブル用PGMを作成しました。", sw, MessageBoxIcon.Information)

                    End If
                End If

            Next シートIDX
            '//////////////////////////////////////////////////////////////////////////


            '-----------------

            ReDim messages_propertiesの後半の文字列(100, 2)
            ' The template text contains these tokens, which are replaced by the accumulated
            ' message strings.
            messages_propertiesの後半の文字列(1, 1) = "■{messagesProperties1}■"
            messages_propertiesの後半の文字列(1, 2) = messagesProperties1
            messages_propertiesの後半の文字列(2, 1) = "■{messagesProperties2}■"
            messages_propertiesの後半の文字列(2, 2) = messagesProperties2

            ' Relies on hinagataResources having been loaded by the earlier
            ' hinagataReadAll("DUMMY") call.
            Dim messages_properties As Object = hinagataグループ名指定のhinagata変換(hinagataResources, "messages.properties.txt", messages_propertiesの後半の文字列)
            フォルダ指定File出力("\作成先フォルダ\demo-spring-mireno\src\main\resources", "messages.properties", messages_properties)

            テーブル内DbElement達マップ作成c1kai = Nothing
            テーブル内通常Element項目名達マップ = Nothing

            MsgAndFile("///---一気に自動作成終了しました。---///", sw, MessageBoxIcon.Information)


        Catch e As Exception
            sw.WriteLine("エラー：システムエラーが発生しました。" & e.Message & vbCrLf & e.StackTrace)
            ' A bare Throw rethrows the same exception with its original stack trace after
            ' logging.
            Throw
        End Try

    End Sub


    ''' <summary>
    ''' Both arguments are only forwarded to TblForm作成, so its changes reach the caller's variables.
    ''' </summary>
    Private Sub writePgmOtasuke(ByRef messagesProperties1WK As Object, ByRef messagesProperties2WK As Object)

        ' The constants are read again for each table before any generator runs.
        C_TEL_HYOUJI = CellsForコンスタント(const_TEL_HYOUJI行, const_TEL_HYOUJI列)
        C_HISSU_HYOUJI = CellsForコンスタント(const_HISSU_HYOUJI行, const_HISSU_HYOUJI列)
        C_COPYRIGHT_STR = CellsForコンスタント(const_COPYRIGHT_STR行, const_COPYRIGHT_STR列)
        C_LIST_1Line_ITEM_SU = CellsForコンスタント(const_LIST_1Line_ITEM_SU行, const_LIST_1Line_ITEM_SU列)
        C_JOIN_DSP_DEFAULT_SIZE = CellsForコンスタント(const_JOIN_DSP_DEFAULT_SIZE行, const_JOIN_DSP_DEFAULT_SIZE列)

        ' These generators run before the index arrays below are rebuilt for this table; only the
        ' view generators at the end run after them.
        Call New controller作成().TblController作成()
        Call New csv作成().TblCsv作成()
        Call New entity作成().Tbl作成()
        Call New form作成().TblForm作成(messagesProperties1WK, messagesProperties2WK)
        Call New repository作成().TblRepository作成()
        Call New service作成().TblService作成()

        Dim ファイルIDX As Object
        Dim idx As Object

        Call New upload作成().TblUpload作成()

        'C_idx詳細画面表示項目順配列 作成
        idx = cont項目開始行
        ファイルIDX = 0
        ' Counts item rows from cont項目開始行 down to the first blank ID cell. For example, if rows
        ' 10–14 are filled and row 15 is blank, the count is 5, so the array uses slots 1 to 5 and
        ' leaves slot 0 unused.
        Do While Cells(idx, cont項目名ID列) <> ""
            idx = idx + 1
            ファイルIDX = ファイルIDX + 1
        Loop
        ReDim C_idx詳細画面表示項目順配列(ファイルIDX)

        idx = cont項目開始行
        ファイルIDX = 1
        Do While Cells(idx, cont項目名ID列) <> ""
            C_idx詳細画面表示項目順配列(ファイルIDX) = idx
            ファイルIDX = ファイルIDX + 1
            idx = idx + 1
        Loop
        ' C_maxj ends as the largest item row number and later sizes the first dimension of
        ' C_TDインデントデータ, so every item row can index it.
        C_maxj = 0
        C_maxIndent = 1
        For ファイルIDX = 1 To UBound(C_idx詳細画面表示項目順配列)
            idx = C_idx詳細画面表示項目順配列(ファイルIDX)
            ' Blank or non-numeric indents are ignored, and C_maxIndent never drops below 1.
            If 項目名インデント取得(idx) <> "" And IsNumeric(項目名インデント取得(idx)) Then
                If CInt(項目名インデント取得(idx)) > C_maxIndent Then
                    C_maxIndent = 項目名インデント取得(idx)
                End If
            End If
            If idx > C_maxj Then C_maxj = idx
        Next ファイルIDX
        ' An indent above 3 is only reported; generation goes on.
        If C_maxIndent > 3 Then
            MsgAndFile("項目名インデントに" & C_maxIndent & "が入力されていますが4以上はサポートしていません。3以下を入れて再度やり直してください。", sw, MessageBoxIcon.Error)
        End If

        idx = cont項目開始行
        ファイルIDX = 0
        ' The amend order leaves out the 登録日時 and 更新日時 rows. For example, 8 items that include
        ' both give an array of 6.
        Do While Cells(idx, cont項目名ID列) <> ""
            If Cells(idx, cont項目名日本語列) <> "登録日時" And Cells(idx, cont項目名日本語列) <> "更新日時" Then
                ファイルIDX = ファイルIDX + 1
            End If
            idx = idx + 1
        Loop
        ReDim C_idxAmend詳細画面表示項目順配列(ファイルIDX)
        idx = cont項目開始行
        ファイルIDX = 1
        Do While Cells(idx, cont項目名ID列) <> ""
            If Cells(idx, cont項目名日本語列) <> "登録日時" And Cells(idx, cont項目名日本語列) <> "更新日時" Then
                C_idxAmend詳細画面表示項目順配列(ファイルIDX) = idx
                ファイルIDX = ファイルIDX + 1
            End If
            idx = idx + 1
        Loop

        C_AmendMaxj = 0
        C_AmendMaxIndent = 1
        For ファイルIDX = 1 To UBound(C_idxAmend詳細画面表示項目順配列)
            idx = C_idxAmend詳細画面表示項目順配列(ファイルIDX)
            If 項目名インデント取得(idx) <> "" And IsNumeric(項目名インデント取得(idx)) Then
                If CInt(項目名インデント取得(idx)) > C_AmendMaxIndent Then
                    C_AmendMaxIndent = 項目名インデント取得(idx)
                End If
            End If
            If idx > C_AmendMaxj Then C_AmendMaxj = idx
        Next ファイルIDX
        If C_AmendMaxIndent > 3 Then
            MsgAndFile("項目名インデントに" & C_AmendMaxIndent & "が入力されていますが4以上はサポートしていません。3以下を入れて再度やり直してください。", sw, MessageBoxIcon.Error)
        End If

        ' Indexed by sheet row; the columns hold: 1 group label, 2 group item count, 3 sub-group
        ' label, 4 sub-group item count, 5 displayed name.
        ReDim C_TDインデントデータ(C_maxj, 5)
        Call C_TDインデントデータ作成(C_idx詳細画面表示項目順配列)
        idx = cont項目開始行
        ファイルIDX = 0
        ' The search array is sized to the largest search order number found. With orders 1 and 3
        ' it gets slots 1 to 3, and slot 2 stays empty. If two rows share an order, the later row
        ' overwrites the earlier one.
        Do While Cells(idx, cont項目名ID列) <> ""
            If Cells(idx, cont検索項目順) <> "" And IsNumeric(Cells(idx, cont検索項目順)) Then
                If Integer.Parse(Cells(idx, cont検索項目順)) > ファイルIDX Then
                    ファイルIDX = Cells(idx, cont検索項目順)
                End If
            End If
            idx = idx + 1
        Loop

        ReDim C_idx検索項目順配列(ファイルIDX)
        idx = cont項目開始行
        Do While Cells(idx, cont項目名ID列) <> ""
            If Cells(idx, cont検索項目順) <> "" And IsNumeric(Cells(idx, cont検索項目順)) Then
                C_idx検索項目順配列(Integer.Parse(Cells(idx, cont検索項目順))) = idx
            End If
            idx = idx + 1
        Loop

        ' The after-search order is a plain copy of the detail order.
        ReDim C_idx検索後表示項目順配列(UBound(C_idx詳細画面表示項目順配列))
        For ファイルIDX = 1 To UBound(C_idx詳細画面表示項目順配列)
            C_idx検索後表示項目順配列(ファイルIDX) = C_idx詳細画面表示項目順配列(ファイルIDX)
        Next ファイルIDX
        ' The amend array already excludes both timestamp rows, so idx ends equal to its length,
        ' and the ReDim Preserve below keeps every slot.
        ReDim C_idx検索後Amend表示項目順配列(UBound(C_idxAmend詳細画面表示項目順配列))
        idx = 0
        For ファイルIDX = 1 To UBound(C_idxAmend詳細画面表示項目順配列)
            If Cells(C_idxAmend詳細画面表示項目順配列(ファイルIDX), cont項目名日本語列) <> "登録日時" And Cells(C_idxAmend詳細画面表示項目順配列(ファイルIDX), cont項目名日本語列) <> "更新日時" Then
                idx = idx + 1
                C_idx検索後Amend表示項目順配列(idx) = C_idxAmend詳細画面表示項目順配列(ファイルIDX)
            End If
        Next ファイルIDX
        ReDim Preserve C_idx検索後Amend表示項目順配列(idx)
        ' The register order also drops rows whose check content starts with "シーケンス"; the array
        ' grows one slot per kept row and is trimmed to idx afterwards.
        ReDim C_idxRegister表示項目順配列(UBound(C_idxAmend詳細画面表示項目順配列))
        idx = 0
        For ファイルIDX = 1 To UBound(C_idxAmend詳細画面表示項目順配列)
            If Left(Cells(C_idxAmend詳細画面表示項目順配列(ファイルIDX), cont項目チェック内容列), Len("シーケンス")) <> "シーケンス" Then
                If Cells(C_idxAmend詳細画面表示項目順配列(ファイルIDX), cont項目名日本語列) <> "登録日時" And Cells(C_idxAmend詳細画面表示項目順配列(ファイルIDX), cont項目名日本語列) <> "更新日時" Then
                    idx = idx + 1
                    ReDim Preserve C_idxRegister表示項目順配列(idx)
                    C_idxRegister表示項目順配列(idx) = C_idxAmend詳細画面表示項目順配列(ファイルIDX)
                End If
            End If
        Next ファイルIDX
        ReDim Preserve C_idxRegister表示項目順配列(idx)


        ''ListView とActionStrView
        Call New ListViewとActionStrView作成().ListViewとActionStrView作成()

        ''AmendView とRegisterView  「登録」と「修正」はひとつのファイルなのだ。
        Call New AmendViewとRegisterView作成().AmendViewとRegisterView作成()

        ''詳細　
        Call New DetailView作成().DetailView作成()

        ''RegisterList
        Call New RegisterList作成().RegisterList作成()

        ''mail
        Call New mail作成().メール作成()


    End Sub
    ''' <summary>
    ''' Only items whose check content is タイムスタンプ, or maps to one of the listed kinds, are grouped;
    ''' other items leave their row of C_TDインデントデータ untouched.
    ''' </summary>
    Private Sub C_TDインデントデータ作成(ByRef idx詳細画面表示項目順配列 As Object)
        Dim Indent As Object
        Dim idx As Integer
        Dim j As Integer
        Dim idx2 As Object
        Dim constIDX As Object
        Dim strIDX As Object
        Dim str項目名v As Object
        Dim strAr As Object
        Dim strIndent029 As Object = ""
        Dim str項目名 As Object = ""
        Dim strIndent029brk As Object = ""
        Dim str項目名brk As Object = ""
        Dim saveat As Object = 0
        Dim kaseki As Object = 0
        Dim save小項目グループナンバー As Object = 0
        Dim save小計々 As Object = 0
        For idx = 1 To UBound(idx詳細画面表示項目順配列)
            j = idx詳細画面表示項目順配列(idx)
            idx2 = ""
            ' Finds the first constants row whose start column equals the item's check content and
            ' takes its column 8 as the kind; with no match, idx2 stays "".
            For constIDX = const項目チェック内容と必要パラメータ開始行 To const項目チェック内容と必要パラメータ終了行 '    デフォルトから追加に変更 37）
                If Cells(j, cont項目チェック内容列) = CellsForコンスタント(constIDX, const項目チェック内容と必要パラメータ開始列) Then
                    idx2 = CellsForコンスタント(constIDX, 8)
                    Exit For
                End If
            Next constIDX
            If Cells(j, cont項目チェック内容列) = "タイムスタンプ" Or idx2 = "通常項目01" Or idx2 = "年月日01" Or idx2 = "検索ラジオボタン・入力プルダウン" Or idx2 = "検索チェックボックス・入力プルダウン" _
                Or idx2 = "検索プルダウン・入力ラジオボタン" Or idx2 = "検索ラジオボタン・入力ラジオボタン" Or idx2 = "検索プルダウン・入力プルダウン" Or idx2 = "検索・入力Ajax" _
                Or idx2 = "メールアドレスの書式" Or idx2 = "ファイル" Or idx2 = "画像01" Then
                ' Padding to four slots makes indexes 0 to 2 always exist. For example,
                ' "住所・都道府県・市区" gives "住所", "都道府県", "市区", while "氏名" gives "氏名", "", "" after the
                ' Nothing slots are blanked.
                strAr = Split(項目名日本語取得(j), "・")
                ReDim Preserve strAr(3)
                For strIDX = 0 To 2
                    If IsDBNull(strAr(strIDX)) Or IsNothing(strAr(strIDX)) Then
                        strAr(strIDX) = ""
                    End If
                Next strIDX
                ' A missing or non-numeric indent counts as 1.
                If 項目名インデント取得(j) <> "" And IsNumeric(項目名インデント取得(j)) Then
                    Indent = CInt(項目名インデント取得(j))
                Else
                    Indent = 1
                End If

                strIndent029 = ""
                str項目名 = ""

                ' An indent-1 item closes the open group and sub-group by writing their running
                ' counts into the start rows saved in saveat and save小項目グループナンバー. On the first
                ' group both are still 0, so the zero counts go to row 0. The brk values are set
                ' from the just-cleared strings, so the next indent-2 item always opens a new
                ' group.
                If Indent = 1 Then
                    C_TDインデントデータ(j, 1) = ""
                    C_TDインデントデータ(saveat, 2) = kaseki
                    C_TDインデントデータ(j, 3) = ""
                    C_TDインデントデータ(save小項目グループナンバー, 4) = save小計々
                    saveat = j
                    save小項目グループナンバー = j
                    kaseki = 0
                    save小計々 = 0

                    str項目名v = strAr(0) & IIf(strAr(1) = "", "", "・" & strAr(1)) & IIf(strAr(2) = "", "", "・" & strAr(2))
                    If str項目名v = "" Then str項目名v = "　"

                    C_TDインデントデータ(j, 5) = str項目名v
                    strIndent029brk = strIndent029  '前の値として置き
                    str項目名brk = str項目名    '前の値として置き

                End If
                ' Consecutive indent-2 items with the same first part form one group. For example,
                ' rows 10 "連絡先・電話" and 11 "連絡先・FAX" put "連絡先" in row 10 column 1, and row 10
                ' column 2 becomes 2 when the group closes.
                If Indent = 2 Then

                    strIndent029 = strAr(0)

                    If strIndent029 <> strIndent029brk Then
                        C_TDインデントデータ(j, 1) = strAr(0)

                        C_TDインデントデータ(saveat, 2) = kaseki
                        kaseki = 0
                        saveat = j

                        C_TDインデントデータ(j, 3) = ""

                        C_TDインデントデータ(save小項目グループナンバー, 4) = save小計々
                        save小計々 = 0
                        save小項目グループナンバー = j

                    End If
                    kaseki = kaseki + 1

                    str項目名v = strAr(1) & IIf(strAr(2) = "", "", "・" & strAr(2))
                    If str項目名v = "" Then str項目名v = "　"

                    C_TDインデントデータ(j, 5) = str項目名v

                    strIndent029brk = strIndent029  '前の値として置き
                    str項目名brk = str項目名    '前の値として置き

                End If
                ' Indent 3 has three cases. When both the first and second parts match the
                ' previous item, the row continues the group with blank labels. When only the
                ' second part changes, a new sub-group opens. When the first part changes, both a
                ' new group and a new sub-group open. Every such item adds 1 to both counters and
                ' shows only its third part.
                If Indent = 3 Then

                    strIndent029 = strAr(0)
                    str項目名 = strAr(1)
                    If strIndent029 = strIndent029brk And str項目名 = str項目名brk Then
                        C_TDインデントデータ(j, 1) = ""
                        C_TDインデントデータ(j, 3) = ""
                    ElseIf strIndent029 = strIndent029brk And str項目名 <> str項目名brk Then
                        C_TDインデントデータ(j, 1) = ""
                        C_TDインデントデータ(j, 3) = strAr(1)

                        C_TDインデントデータ(save小項目グループナンバー, 4) = save小計々
                        save小計々 = 0
                        save小項目グループナンバー = j

                    Else
                        If strIndent029 <> strIndent029brk Then

                            C_TDインデントデータ(j, 1) = strAr(0)
                            C_TDインデントデータ(saveat, 2) = kaseki
                            kaseki = 0
                            saveat = j

                            C_TDインデントデータ(j, 3) = strAr(1)
                            C_TDインデントデータ(save小項目グループナンバー, 4) = save小計々
                            save小計々 = 0
                            save小項目グループナンバー = j

                        End If
                    End If
                    kaseki = kaseki + 1
                    save小計々 = save小計々 + 1

                    str項目名v = strAr(2)
                    If str項目名v = "" Then str項目名v = "　"

                    C_TDインデントデータ(j, 5) = str項目名v

                    strIndent029brk = strIndent029  '前の値として置き
                    str項目名brk = str項目名    '前の値として置き

                End If
            End If
        Next idx
        ''コメント：最終行を考慮する
        C_TDインデントデータ(saveat, 2) = kaseki
        C_TDインデントデータ(save小項目グループナンバー, 4) = save小計々

    End Sub


End Module
