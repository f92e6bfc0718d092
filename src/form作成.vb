''' <summary>
''' Generates the Java form classes and the message-properties entries for one table described on
''' the active worksheet. TblForm作成 is the entry point. It classifies the table as join parent, join
''' child or both, calls 項目関連作成ForTblForm to walk the item rows and build every per-item text block,
''' then calls LrgmidsmlElements関連作成ForForm for the classification-element fields. Each block is
''' paired with a ■{...}■ placeholder in a two-column substitution array, hinagataグループ名指定のhinagata変換
''' fills a named template from that array, and フォルダ指定File出力 writes the result. The arrays are
''' reused across templates, so the order in which slots are filled and overwritten decides what
''' each generated file receives. チェック関数設定 maps a row's check kind to validation annotations and
''' records the imports those annotations need.
''' </summary>
Public Class form作成
    ''' <summary>
    ''' Writes the form classes for the table on the current sheet, with its name in C1 and its
    ''' title in C2. Also appends that table's label and typeMismatch entries to the two properties
    ''' texts passed in.
    ''' </summary>
    Sub TblForm作成(ByRef messagesProperties1WK, ByRef messagesProperties2WK)

        ' Holds the rendered text of the most recent template. It is reused for every file written
        ' below and is only read by the output call that immediately follows each render.
        Dim e
        ' The WK variables below receive their text only through the ByRef arguments of
        ' 項目関連作成ForTblForm. Each one feeds exactly one placeholder slot of hinagata_qq.
        Dim importValidationsWK
        Dim publicFixELEMENTSWK
        Dim publicJoinChildFixELEMENTSWK
        Dim publicDbELEMENTSWK
        Dim publicJoinChildDbELEMENTSWK
        Dim EntityItmsWK
        Dim EntityChildItmsWK
        Dim isCheckElesWK
        ' ObjsWK, import_Objs and element_Names are filled by LrgmidsmlElements関連作成ForForm. They
        ' are filled twice for a 子 or 親子 table: once for the base forms and once for the JoinC
        ' form.
        Dim ObjsWK
        Dim import_Objs
        Dim element_Names

        ' Collects the required-item fragments of image and file columns for the
        ' ■{01_07_ImageFileItmHissu}■ slot.
        Dim ImageFileItmHissuWK

        ' The _Srch variables hold the search-form versions of the blocks above. The same row walk
        ' builds them, but only from rows that have a search type.
        Dim importValidations_SrchWK
        Dim publicFixELEMENTS_SrchWK
        Dim publicDbELEMENTS_SrchWK
        Dim EntityItms_SrchWK
        Dim isCheckEles_SrchWK

        ' Receives the child table's primary-key column names, split on commas. It is assigned
        ' only when the table is 子 or 親子, and it is then passed on to the element helper.
        Dim array_child_pk() As Object
        ' Row 1 to 100 of this array is one substitution: column 1 holds the placeholder and
        ' column 2 the value put in its place. Index 0 is never used in either dimension.
        Dim hinagata_qq(100, 2)

        '親・子判定
        Dim tblKbn As String = ""
        ' Map keys are lowercase table names. A table found in both maps becomes 親子 and gets both
        ' JoinP and JoinC forms.
        If Join親テーブル達マップ.Exists(LCase(Cells(cont当テーブルID行, cont当テーブルID列))) Then
            tblKbn = "親"
        End If
        ' Appending instead of assigning lets one table be 親, 子 or 親子. A table in neither map
        ' keeps an empty tblKbn and gets only the five base form files.
        If Join子テーブル達マップ.Exists(LCase(Cells(cont当テーブルID行, cont当テーブルID列))) Then
            tblKbn = tblKbn & "子"
        End If
        ' ReDim without Preserve gives a fresh array, so every slot from 4 to 100 starts empty
        ' before the shared slots are filled.
        ReDim hinagata_qq(100, 2)

        ' Slots 1–17 are shared by every template below. Slots 18–20 are filled separately for
        ' each join kind.
        hinagata_qq(1, 1) = "■{prg_name}■"
        ' The second argument of キャメル変換 selects the casing. False fills ■{prg_name}■ here, and
        ' True fills ■{Prg_name}■ in slot 2, whose value is also used in every output file name.
        hinagata_qq(1, 2) = キャメル変換(Cells(cont当テーブルID行, cont当テーブルID列), False)
        hinagata_qq(2, 1) = "■{Prg_name}■"
        hinagata_qq(2, 2) = キャメル変換(Cells(cont当テーブルID行, cont当テーブルID列), True)
        hinagata_qq(3, 1) = "■{TITLE}■"
        ' The title comes from a different cell than the table id and is uppercased. ■{TITLE}■
        ' therefore never keeps the cell's original case.
        hinagata_qq(3, 2) = UCase(Cells(cont当テーブル名行, cont当テーブル名列))

        項目関連作成ForTblForm(importValidationsWK, publicFixELEMENTSWK, publicJoinChildFixELEMENTSWK, publicDbELEMENTSWK, publicJoinChildDbELEMENTSWK, EntityItmsWK, EntityChildItmsWK, array_child_pk, isCheckElesWK, importValidations_SrchWK, publicFixELEMENTS_SrchWK, publicDbELEMENTS_SrchWK, EntityItms_SrchWK, isCheckEles_SrchWK, messagesProperties1WK, messagesProperties2WK, ImageFileItmHissuWK)


        ' The values placed from slot 4 on exist only after 項目関連作成ForTblForm has returned, so that
        ' call has to stay ahead of these assignments.
        hinagata_qq(4, 1) = "■{01_01_importValidations}■"
        hinagata_qq(4, 2) = importValidationsWK

        hinagata_qq(5, 1) = "■{01_02_publicFixELEMENTS}■"
        hinagata_qq(5, 2) = publicFixELEMENTSWK


        hinagata_qq(6, 1) = "■{01_03_publicDbELEMENTS}■"
        hinagata_qq(6, 2) = publicDbELEMENTSWK


        hinagata_qq(7, 1) = "■{01_04_EntityItms}■"
        hinagata_qq(7, 2) = EntityItmsWK

        hinagata_qq(8, 1) = "■{01_05_isCheckEles}■"
        hinagata_qq(8, 2) = isCheckElesWK


        ' Slots 9 to 13 carry the search-form blocks, built during the same row walk as the
        ' main-form blocks in slots 4 to 8.
        hinagata_qq(9, 1) = "■{03_00_importValidations}■"
        hinagata_qq(9, 2) = importValidations_SrchWK

        hinagata_qq(10, 1) = "■{03_00_publicFixELEMENTS}■"
        hinagata_qq(10, 2) = publicFixELEMENTS_SrchWK

        hinagata_qq(11, 1) = "■{03_00_publicDbELEMENTS}■"
        hinagata_qq(11, 2) = publicDbELEMENTS_SrchWK

        hinagata_qq(12, 1) = "■{03_02_EntityItms}■"
        hinagata_qq(12, 2) = EntityItms_SrchWK

        hinagata_qq(13, 1) = "■{03_03_isCheckEles}■"
        hinagata_qq(13, 2) = isCheckEles_SrchWK

        ' With ChildFlg False the child primary-key array is never read, so array_child_pk may
        ' still be unset when the table is not 子 or 親子.
        LrgmidsmlElements関連作成ForForm(ObjsWK, import_Objs, element_Names, False, array_child_pk)

        ' Slots 14 to 16 hold the element helper's output for the parent-side call. The JoinC
        ' branch further down overwrites them after the base files have been written.
        hinagata_qq(14, 1) = "■{01_06_Objs}■"
        hinagata_qq(14, 2) = ObjsWK

        hinagata_qq(15, 1) = "■{import_Objs}■"
        hinagata_qq(15, 2) = import_Objs
        hinagata_qq(16, 1) = "■{element_Names}■"
        hinagata_qq(16, 2) = element_Names

        ' This slot stays empty unless at least one image or file row has column 12 set.
        hinagata_qq(17, 1) = "■{01_07_ImageFileItmHissu}■"
        hinagata_qq(17, 2) = ImageFileItmHissuWK

        ' The Pascal-case table name in slot 2 prefixes every generated class file name.
        e = hinagataグループ名指定のhinagata変換(hinagataForm, "01_00_01_TblForm.txt", hinagata_qq)
        フォルダ指定File出力("\作成先フォルダ\demo-spring-mireno\src\main\java\com\mireno\demo\form", hinagata_qq(2, 2) & "Form.java", e)

        ' The first five templates are rendered for every table, whatever tblKbn holds. Each is
        ' rendered from the same slots 1 to 17, so they differ only in which placeholders their
        ' template text contains.
        e = hinagataグループ名指定のhinagata変換(hinagataForm, "02_00_TblInsUpdListForm.txt", hinagata_qq)
        フォルダ指定File出力("\作成先フォルダ\demo-spring-mireno\src\main\java\com\mireno\demo\form", hinagata_qq(2, 2) & "InsUpdListForm.java", e)

        ' The two Session files put the word Session in front of the Pascal-case name and then add
        ' SrchForm or SrchOrderForm. For example, the name in slot 2 followed by SrchForm becomes
        ' SessionXxxSrchForm.java.
        e = hinagataグループ名指定のhinagata変換(hinagataForm, "03_00_TblSrchForm.txt", hinagata_qq)
        フォルダ指定File出力("\作成先フォルダ\demo-spring-mireno\src\main\java\com\mireno\demo\form", hinagata_qq(2, 2) & "SrchForm.java", e)

        'SessionTblSrchForm
        e = hinagataグループ名指定のhinagata変換(hinagataForm, "03_00_SessionTblSrchForm.txt", hinagata_qq)
        フォルダ指定File出力("\作成先フォルダ\demo-spring-mireno\src\main\java\com\mireno\demo\form", "Session" & hinagata_qq(2, 2) & "SrchForm.java", e)

        'SessionTblSrchOrderForm
        e = hinagataグループ名指定のhinagata変換(hinagataForm, "03_00_SessionTblSrchOrderForm.txt", hinagata_qq)
        フォルダ指定File出力("\作成先フォルダ\demo-spring-mireno\src\main\java\com\mireno\demo\form", "Session" & hinagata_qq(2, 2) & "SrchOrderForm.java", e)


        ' A 親子 table matches both this test and the next one. This parent block runs first, which
        ' the slot reuse in the child block depends on.
        If tblKbn = "親" Or tblKbn = "親子" Then
            Dim kt_jpKWk As Scripting.Dictionary
            ' The parent map entry is itself a dictionary keyed by Japanese labels. Only the
            ' single child table named in it is read here.
            kt_jpKWk = Join親テーブル達マップ.Item(LCase(Cells(cont当テーブルID行, cont当テーブルID列)))

            hinagata_qq(18, 1) = "■{Prg_name_Child}■"
            ' The Pascal-case child name for ■{Prg_name_Child}■. Slot 20 gets the other casing of
            ' the same name.
            hinagata_qq(18, 2) = キャメル変換(kt_jpKWk.Item("子テーブル"), True)

            hinagata_qq(19, 1) = "■{TITLE_CHILD}■"
            ' The child's display name is taken as stored. Unlike ■{TITLE}■ in slot 3, it is not
            ' uppercased.
            hinagata_qq(19, 2) = kt_jpKWk.Item("子テーブル日本語名")

            hinagata_qq(20, 1) = "■{prg_name_Child}■"
            hinagata_qq(20, 2) = キャメル変換(kt_jpKWk.Item("子テーブル"), False)

            ' The JoinP file is rendered with slots 1 to 20. Slots 14 to 16 still hold the
            ' parent-side element blocks at this point.
            e = hinagataグループ名指定のhinagata変換(hinagataForm, "01_00_02_TblJoinParentForm.txt", hinagata_qq)
            フォルダ指定File出力("\作成先フォルダ\demo-spring-mireno\src\main\java\com\mireno\demo\form", hinagata_qq(2, 2) & "JoinPForm.java", e)

        End If

        ' Reached for 子 and 親子 tables. For a 親子 table, slots 18 to 20 still hold the child-name
        ' values from the parent block until the assignments below replace them.
        If tblKbn = "子" Or tblKbn = "親子" Then
            ' LrgmidsmlElements関連作成ForForm only resets the Objs text and appends to import_Objs
            ' and element_Names. Both must be emptied here, or the JoinC form would also carry the
            ' parent form's imports and names.
            ObjsWK = ""
            import_Objs = ""
            element_Names = ""
            ' With ChildFlg True the helper leaves out any classification level whose key column
            ' is a child primary key. The JoinC Obj fields and imports are therefore a subset of
            ' those in the main form.
            LrgmidsmlElements関連作成ForForm(ObjsWK, import_Objs, element_Names, True, array_child_pk)
            ' Overwriting slots 14 to 16 only affects the JoinC file, because the base forms and
            ' the JoinP form have already been written.
            hinagata_qq(14, 1) = "■{01_06_Objs}■"
            hinagata_qq(14, 2) = ObjsWK

            hinagata_qq(15, 1) = "■{import_Objs}■"
            hinagata_qq(15, 2) = import_Objs
            hinagata_qq(16, 1) = "■{element_Names}■"
            hinagata_qq(16, 2) = element_Names

            ' Slots 18–20 are overwritten here with the child placeholders. For a 親子 table, the
            ' JoinP file must already be written above, because it reads ■{Prg_name_Child}■ and
            ' the other child-name values from these same slots.
            hinagata_qq(18, 1) = "■{01_04_EntityChildItms}■"
            ' Filled only for rows that are not child primary keys, so a child table whose items
            ' are all primary keys gives an empty entity block here.
            hinagata_qq(18, 2) = EntityChildItmsWK

            hinagata_qq(19, 1) = "■{01_02_publicJoinChildFixELEMENTS}■"
            hinagata_qq(19, 2) = publicJoinChildFixELEMENTSWK

            hinagata_qq(20, 1) = "■{01_03_publicJoinChildDbELEMENTS}■"
            hinagata_qq(20, 2) = publicJoinChildDbELEMENTSWK


            ' The JoinC file gets the child-specific item, element and Obj blocks in slots 14 to
            ' 20, plus the shared slots 1 to 13 built for the main form.
            e = hinagataグループ名指定のhinagata変換(hinagataForm, "01_00_03_TblJoinChildForm.txt", hinagata_qq)
            フォルダ指定File出力("\作成先フォルダ\demo-spring-mireno\src\main\java\com\mireno\demo\form", hinagata_qq(2, 2) & "JoinCForm.java", e)

        End If

    End Sub

    ''' <summary>
    ''' Walks the item rows once, from row 10 until column 4 is empty. Through its ByRef arguments
    ''' it builds every per-item block for the main, list, join and search forms, plus the message
    ''' entries. Column use: 3 display name, 4 column name, 7 type, 9 a dot-separated element
    ''' reference, 10 input kind, 12 makes the item required when not blank, 13 initial value, 15
    ''' search type. Per-row flags are promoted to table-wide flags, so shared fragments are emitted
    ''' once per table.
    ''' </summary>
    Private Sub 項目関連作成ForTblForm(ByRef A01_01_importValidationsWK, ByRef A01_02_publicFixELEMENTSWK, ByRef A01_02_publicJoinChildFixELEMENTSWK, ByRef A01_03_publicDbELEMENTSWK, ByRef A01_03_publicJoinChildDbELEMENTSWK, ByRef A01_04_EntityItmsWK, ByRef A01_04_EntityChildItmsWK, ByRef 子テーブル主キーArray(), ByRef A01_05_isCheckElesWK, ByRef A03_00_importValidationsWK, ByRef A03_00_publicFixELEMENTSWK, ByRef A03_00_publicDbELEMENTSWK, ByRef A03_02_EntityItmsWK, ByRef A03_03_isCheckElesWK, ByRef messagesProperties1WK, ByRef messagesProperties2WK, ByRef A01_07_ImageFileItmHissuWK)

        ' Index over list positions. It runs from 0 to LIST_MAXLINE − 1 for FormList keys and from
        ' 0 to C_JOIN_DSP_DEFAULT_SIZE − 1 for JoinCFormList keys.
        Dim aa
        ' Index into 子テーブル主キーArray. It is used only when tblKbn contains 子, because only then has
        ' the array been assigned.
        Dim j_parent
        ' Holds column 9 split on dots. The variable is not reset between rows, so any read of it
        ' is guarded by a column-9 test on the same row.
        Dim Split_ELEMENTS_CODE
        ' Each message section is collected in its own variable. At the end they are concatenated
        ' in a fixed order, no matter which row produced each line.
        Dim messagesProperties1WKMain
        Dim messagesProperties1WKSrch
        Dim messagesProperties1WKList
        Dim messagesProperties1WKMain_Joinp
        Dim messagesProperties1WKMain_Joinc
        Dim messagesProperties2WKMain
        Dim messagesProperties2WKSrch
        Dim messagesProperties2WKList
        Dim messagesProperties2WKMain_Joinp
        Dim messagesProperties2WKMain_Joinc

        Dim j
        ' The length that 属性の桁数算出 returns for the current row. It becomes the max of @Size in both
        ' the main and the search form.
        Dim keta
        Dim qqKeyWK
        ' The public... flags are table-wide and are set once any row raises the matching per-row
        ' flag. The flags without that prefix are reset at the start of every row.
        Dim publicDbELEMENTSFlg
        Dim publicDbELEMENTSSrchFlg
        Dim publicFixELEMENTSSrchFlg
        Dim publicFixELEMENTSFlg
        Dim dbELEMENTSFlg
        Dim dbELEMENTSSrchFlg
        Dim fixELEMENTSSrchFlg
        Dim fixELEMENTSFlg
        Dim publicJoinChildDbELEMENTSFlg
        Dim publicJoinChildFixELEMENTSFlg
        Dim dbELEMENTSJoincFlg
        Dim fixELEMENTSJoincFlg

        ' hairetu_qq is the per-row substitution array. hairetu_qq_qq is used for the import,
        ' isCheckEle and shared-fragment templates after the loop.
        Dim hairetu_qq(100, 2)
        Dim hairetu_qq_qq(100, 2)

        ' These hold the annotation lines of the current row for GroupOrder1 (required and size)
        ' and GroupOrder2 (format and check functions). 先頭以外に改行付加 joins them line by line.
        Dim groupOrder1sWK
        Dim groupOrder2sWK
        Dim groupOrder1sSrchWK
        Dim groupOrder2sSrchWK
        Dim チェック関数

        ' The four dictionaries are used as ordered sets: the import dictionaries map an
        ' annotation name to itself, and the isCheckEle ones map a camel-cased item name to that
        ' row's placeholder values.
        Dim importValidations_qqWK As Scripting.Dictionary
        Dim importValidationsSrch_qqWK As Scripting.Dictionary
        Dim isCheckEles_qqWK As Scripting.Dictionary
        Dim isCheckElesSrch_qqWK As Scripting.Dictionary
        Dim isCheckEleWK As Scripting.Dictionary

        Dim イメージファイルFlg

        '親・子判定
        Dim tblKbn As String = ""
        If Join親テーブル達マップ.Exists(LCase(Cells(cont当テーブルID行, cont当テーブルID列))) Then
            tblKbn = "親"
        End If
        If Join子テーブル達マップ.Exists(LCase(Cells(cont当テーブルID行, cont当テーブルID列))) Then
            tblKbn = tblKbn & "子"
        End If

        ' These flags mark a row as one of the child table's primary keys. isJoinChildInsFlg
        ' controls the element flags, and isJoinChildItmFlg controls the JoinC fields and
        ' messages.
        Dim isJoinChildInsFlg
        Dim isJoinChildItmFlg

        If tblKbn = "子" Or tblKbn = "親子" Then
            Dim kt_childWk As Scripting.Dictionary
            ' The 子テーブル主キー value is split on commas without trimming or lowercasing. For example,
            ' "id,code" gives the two entries "id" and "code", and the comparisons below match
            ' them exactly.
            kt_childWk = Join子テーブル達マップ.Item(LCase(Cells(cont当テーブルID行, cont当テーブルID列)))
            子テーブル主キーArray = Split(kt_childWk.Item("子テーブル主キー"), ",")
        End If

        ' '#' starts a comment line in a Java properties file, so the title heads this table's
        ' entries. Only the first properties text gets this header.
        messagesProperties1WK = messagesProperties1WK & "#" & UCase(Cells(cont当テーブル名行, cont当テーブル名列)) & vbCrLf

        ' New dictionaries for each call, so imports and isCheckEle entries are collected per
        ' table and never carry over from an earlier table.
        importValidations_qqWK = New Scripting.Dictionary
        importValidationsSrch_qqWK = New Scripting.Dictionary
        isCheckEles_qqWK = New Scripting.Dictionary
        isCheckElesSrch_qqWK = New Scripting.Dictionary

        ' The table-wide flags start False. Each one is raised inside the loop by the first row
        ' that needs its shared fragment.
        publicDbELEMENTSFlg = False
        publicFixELEMENTSFlg = False
        publicDbELEMENTSSrchFlg = False
        publicFixELEMENTSSrchFlg = False
        イメージファイルFlg = False
        publicJoinChildDbELEMENTSFlg = False
        publicJoinChildFixELEMENTSFlg = False

        ' This first pass over all rows has to run before the main pass. The image/file flag
        ' changes the annotations of every 半角 row, including rows above the first image or file
        ' row.
        j = cont項目開始行
        ' Both passes stop at the first row whose id cell is empty. A blank row in the middle
        ' therefore hides every row below it from this table's forms.
        Do While Cells(j, cont項目名ID列) <> ""
            ' Both tests compare prefixes, so any check kind that starts with 画像 or ファイル counts as
            ' an image or file item.
            If Left(Cells(j, cont項目チェック内容列), Len("画像")) = "画像" Or Left(Cells(j, cont項目チェック内容列), Len("ファイル")) = "ファイル" Then
                イメージファイルFlg = True
            End If
            j = j + 1
        Loop

        ' Clears every slot of the per-row array once before the walk. Within the walk only slots
        ' 1 to 7 are rewritten on every row.
        ReDim hairetu_qq(100, 2)

        j = cont項目開始行
        Do While Cells(j, cont項目名ID列) <> ""

            ' The per-row element flags start False. A row with no column-9 value, or one with an
            ' unexpected number of parts, leaves them that way.
            dbELEMENTSFlg = False         'validation変数初期化
            fixELEMENTSFlg = False
            dbELEMENTSJoincFlg = False
            fixELEMENTSJoincFlg = False

            groupOrder1sWK = ""
            groupOrder2sWK = ""

            dbELEMENTSSrchFlg = False
            fixELEMENTSSrchFlg = False

            groupOrder1sSrchWK = ""
            groupOrder2sSrchWK = ""


            ' hairetu_qq is not cleared per row. Slots 8–10 keep the previous row's values until a
            ' later branch overwrites them.
            hairetu_qq(1, 1) = "■{item_name}■"
            ' Slot 1 is the lower camel name and slot 3 the upper one, both from the same id cell.
            ' Slot 2 keeps the raw column name, only trimmed and lowercased.
            hairetu_qq(1, 2) = キャメル変換(Cells(j, cont項目名ID列), False)
            hairetu_qq(2, 1) = "■{item_nameCol}■"
            hairetu_qq(2, 2) = LCase(Trim(Cells(j, cont項目名ID列)))
            hairetu_qq(3, 1) = "■{Item_name}■"
            hairetu_qq(3, 2) = キャメル変換(Cells(j, cont項目名ID列), True)
            hairetu_qq(4, 1) = "■{ItmJpnName}■"
            hairetu_qq(4, 2) = Trim(Cells(j, cont項目名日本語列))

            hairetu_qq(5, 1) = "■{initValue}■"
            ' The initial value is taken trimmed from its column. An empty cell gives an empty
            ' ■{initValue}■.
            hairetu_qq(5, 2) = Trim(Cells(j, cont必須ディフォルト列))


            ' Registration and update timestamp rows get no main-form field or messages. Their
            ' search part below still runs when column 15 is set.
            If Cells(j, cont項目名日本語列) <> "登録日時" And Cells(j, cont項目名日本語列) <> "更新日時" Then
                ' Any non-blank text, after Trim, makes the item required. What the cell actually
                ' says is never looked at.
                If Trim(Cells(j, cont必須列)) <> "" Then

                    ' Sequence-kind rows are never made required here, even when column 12 is set.
                    ' 'シーケンス' is five characters, so this is a prefix test.
                    If Left(Cells(j, cont項目チェック内容列), 5) <> "シーケンス" Then
                        ' Types are matched by prefix. Anything starting with DATE or BIGINT is
                        ' non-string and gets @NotNull; every other type gets @NotBlank.
                        If Trim(UCase(Left(Cells(j, cont属性列), 4))) <> "DATE" And Trim(Left(UCase(Cells(j, cont属性列)), 6)) <> "BIGINT" Then
                            ' Because only the prefixes are compared, a VARCHAR item gets
                            ' @NotBlank, while DATETIME (prefix DATE) and BIGINT UNSIGNED (prefix
                            ' BIGINT) items get @NotNull.
                            groupOrder1sWK = 先頭以外に改行付加(groupOrder1sWK) & vbTab & "@NotBlank(groups={GroupOrder1.class})"
                        Else
                            groupOrder1sWK = 先頭以外に改行付加(groupOrder1sWK) & vbTab & "@NotNull(groups={GroupOrder1.class})"
                        End If
                    End If
                End If

                ' Type checks apply to free-input items and to element items entered through
                ' 検索・入力Ajax.
                If Cells(j, contコード値指定列) = "" Or (Cells(j, contコード値指定列) <> "" And Cells(j, cont項目チェック内容列) = "検索・入力Ajax") Then
                    ' BIGINT items get no @Size, only a typeMismatch message, so their length is
                    ' limited only by the conversion to the field type.
                    If Trim(Left(UCase(Cells(j, cont属性列)), 6)) = "BIGINT" Then
                        ' Spring reports a failed conversion under typeMismatch.<form
                        ' object>.<field>. Numeric and date fields therefore need these keys
                        ' instead of a @Size limit.
                        messagesProperties2WKMain = messagesProperties2WKMain & "typeMismatch." & 文字列変換(キャメル変換(Cells(cont当テーブルID行, cont当テーブルID列), False) & "Form.■{item_name}■=『■{ItmJpnName}■』は数字で入力してください", hairetu_qq) & vbCrLf
                    ElseIf Trim(UCase(Left(Cells(j, cont属性列), 4))) = "DATE" Then
                        ' The date pattern goes into the GroupOrder2 text without a groups
                        ' attribute. It applies to DATE-prefixed types only, because BIGINT was
                        ' tested first.
                        groupOrder2sWK = 先頭以外に改行付加(groupOrder2sWK) & vbTab & "@DateTimeFormat(pattern = ""yyyy/MM/dd"")"
                        messagesProperties2WKMain = messagesProperties2WKMain & "typeMismatch." & 文字列変換(キャメル変換(Cells(cont当テーブルID行, cont当テーブルID列), False) & "Form.■{item_name}■=『■{ItmJpnName}■』は日付形式（yyyy/MM/dd）で入力してください", hairetu_qq) & vbCrLf
                    Else
                        ' Every other type lands here. An INT or DECIMAL item, whose prefix is
                        ' neither BIGINT nor DATE, therefore gets a @Size bound and no
                        ' typeMismatch entry.
                        keta = 属性の桁数算出(j)
                        groupOrder1sWK = 先頭以外に改行付加(groupOrder1sWK) & vbTab & "@Size(min = 0, max = " & keta & ", groups={GroupOrder1.class})"
                    End If
                End If


                If Cells(j, contコード値指定列) <> "" Then

                    ' An element reference with three dots splits into four parts, so UBound is 3.
                    ' One with a single dot splits into two parts, so UBound is 1.
                    Split_ELEMENTS_CODE = Split(Cells(j, contコード値指定列), ".")

                    ' Four dot-separated parts mark a DB element, and two parts a fixed element
                    ' whose code is the second part. Any other count sets neither flag.
                    If UBound(Split_ELEMENTS_CODE) = 3 Then
                        dbELEMENTSFlg = True
                    ElseIf UBound(Split_ELEMENTS_CODE) = 1 Then
                        'ELEMENTS_CODEが１つ
                        fixELEMENTSFlg = True

                        ' A new dictionary for each row is needed because isCheckEles_qqWK stores
                        ' the reference itself. Reusing one dictionary would give every entry the
                        ' last row's values.
                        isCheckEleWK = New Scripting.Dictionary
                        isCheckEleWK.Add("■{ItmJpnName}■", Trim(Cells(j, cont項目名日本語列)))
                        isCheckEleWK.Add("■{Item_name}■", キャメル変換(Cells(j, cont項目名ID列), True))
                        isCheckEleWK.Add("■{item_name}■", キャメル変換(Cells(j, cont項目名ID列), False))
                        isCheckEleWK.Add("■{ELEMENTS_CODE}■", Split_ELEMENTS_CODE(1))

                        ' Dictionary.Add raises an error on a duplicate key, so two rows with the
                        ' same camel-cased name stop the run.
                        isCheckEles_qqWK.Add(キャメル変換(Cells(j, cont項目名ID列), False), isCheckEleWK)
                    End If
                    ' Rows that are child primary keys do not pass their element flags to the
                    ' join-child form.
                    If tblKbn = "子" Or tblKbn = "親子" Then
                        ' Reset for each row, because the primary-key test below sets it only on a
                        ' match.
                        isJoinChildInsFlg = False
                        For j_parent = 0 To UBound(子テーブル主キーArray)
                            ' The cell value is lowercased but the array entries are compared as
                            ' written, so a key listed in upper case in 子テーブル主キー never matches.
                            If LCase(Cells(j, cont項目名ID列)) = 子テーブル主キーArray(j_parent) Then
                                isJoinChildInsFlg = True
                                Exit For
                            End If
                        Next

                        If isJoinChildInsFlg = False Then
                            ' A child row that is not a primary key passes its main-form element
                            ' flags on to the join-child flags. A primary-key row leaves both
                            ' join-child flags False.
                            dbELEMENTSJoincFlg = dbELEMENTSFlg
                            fixELEMENTSJoincFlg = fixELEMENTSFlg
                        End If

                    End If


                Else
                    ' Free-input rows of any type other than DATE or BIGINT get a check annotation
                    ' from チェック関数設定, which also records its import in importValidations_qqWK.
                    If Trim(UCase(Left(Cells(j, cont属性列), 4))) <> "DATE" And Trim(Left(UCase(Cells(j, cont属性列)), 6)) <> "BIGINT" Then
                        チェック関数 = チェック関数設定(j, importValidations_qqWK)
                        groupOrder2sWK = 先頭以外に改行付加(groupOrder2sWK) & チェック関数

                        ' CheckHalfNotDirMoji is added only when the table has an image or file
                        ' item anywhere and this row has column 5 set.
                        If イメージファイルFlg = True And Cells(j, contPK列) <> "" And (Cells(j, cont項目チェック内容列) = "半角" Or Cells(j, cont項目チェック内容列) = "半角英数字記号") Then
                            ' With 半角 or 半角英数字記号, this annotation follows the CheckHalf or
                            ' CheckHalfLetterDigitKigou line from チェック関数設定, so such an item
                            ' carries both checks.
                            groupOrder2sWK = 先頭以外に改行付加(groupOrder2sWK) & vbTab & "@CheckHalfNotDirMoji(groups={GroupOrder2.class})"
                            If Not importValidations_qqWK.Exists("CheckHalfNotDirMoji") Then
                                importValidations_qqWK.Add("CheckHalfNotDirMoji", "CheckHalfNotDirMoji")
                            End If
                        End If

                    End If
                End If

                ' Slots 6 and 7 are set only after both annotation texts are complete. The DB
                ' element branch just below may then overwrite them for this row.
                hairetu_qq(6, 1) = "■{01_04_01_GroupOrder1s}■"
                hairetu_qq(6, 2) = groupOrder1sWK
                hairetu_qq(7, 1) = "■{01_04_01_GroupOrder2s}■"
                hairetu_qq(7, 2) = groupOrder2sWK

                ' For DB element items, the group 1 annotations built above are replaced by a
                ' note, keeping a required check only when column 12 is set. For BIGINT the group
                ' 2 annotations are dropped too.
                If dbELEMENTSFlg = True Then
                    If Trim(Left(UCase(Cells(j, cont属性列)), 6)) = "BIGINT" Then
                        hairetu_qq(6, 2) = vbTab & "//DbELEMENTSでのチェックはControllerで行う" & IIf(Cells(j, cont必須列) <> "", vbCrLf & vbTab & "@NotNull(groups={GroupOrder1.class})", "")
                        ' For DB element items that are not BIGINT, slot 7 keeps groupOrder2sWK.
                        ' Element rows skip チェック関数設定, so that text can hold at most the
                        ' @DateTimeFormat line.
                        hairetu_qq(7, 2) = ""

                        ' BIGINT DB element items use the Long item template instead of the
                        ' element template.
                        A01_04_EntityItmsWK = 先頭以外に改行付加(A01_04_EntityItmsWK) & hinagataグループ名指定のhinagata変換(hinagataForm, "01_04_04_EntityItmLong部品.txt", hairetu_qq) & vbCrLf
                    Else
                        hairetu_qq(6, 2) = vbTab & "//DbELEMENTSでのチェックはControllerで行う" & IIf(Cells(j, cont必須列) <> "", vbCrLf & vbTab & "@NotBlank(groups={GroupOrder1.class})", "")
                        A01_04_EntityItmsWK = 先頭以外に改行付加(A01_04_EntityItmsWK) & hinagataグループ名指定のhinagata変換(hinagataForm, "01_04_02_EntityItmForElement部品.txt", hairetu_qq) & vbCrLf

                    End If
                Else
                    ' Non-element DATE items use the date template. Their slot 7 carries the
                    ' @DateTimeFormat line built above.
                    If Trim(UCase(Left(Cells(j, cont属性列), 4))) = "DATE" Then
                        A01_04_EntityItmsWK = 先頭以外に改行付加(A01_04_EntityItmsWK) & hinagataグループ名指定のhinagata変換(hinagataForm, "01_04_03_EntityItmDate部品.txt", hairetu_qq) & vbCrLf
                    Else
                        ' Image and file items share one template and differ only in
                        ' ■{ImageFileOrFile}■. Required ones are also listed for the 01_07 block.
                        If Left(Cells(j, cont項目チェック内容列), Len("画像")) = "画像" Then
                            ' Slot 8 is shared with the search part of the loop, which sets it to
                            ' ■{03_01_01_GroupOrder1s}■. It is therefore set again for each image
                            ' row before this template is rendered.
                            hairetu_qq(8, 1) = "■{ImageFileOrFile}■"
                            hairetu_qq(8, 2) = "ImageFile"
                            A01_04_EntityItmsWK = 先頭以外に改行付加(A01_04_EntityItmsWK) & hinagataグループ名指定のhinagata変換(hinagataForm, "01_04_05_ImageFileItm部品.txt", hairetu_qq) & vbCrLf
                            If Trim(Cells(j, cont必須列)) <> "" Then
                                ' The required fragment of an image item is collected in the
                                ' separate 01_07 block, not in the entity item block.
                                A01_07_ImageFileItmHissuWK = 先頭以外に改行付加(A01_07_ImageFileItmHissuWK) & hinagataグループ名指定のhinagata変換(hinagataForm, "01_07_01_ImageFileItmHissu部品.txt", hairetu_qq) & vbCrLf
                            End If
                        ElseIf Left(Cells(j, cont項目チェック内容列), Len("ファイル")) = "ファイル" Then
                            hairetu_qq(8, 1) = "■{ImageFileOrFile}■"
                            hairetu_qq(8, 2) = "File"
                            A01_04_EntityItmsWK = 先頭以外に改行付加(A01_04_EntityItmsWK) & hinagataグループ名指定のhinagata変換(hinagataForm, "01_04_05_ImageFileItm部品.txt", hairetu_qq) & vbCrLf
                            If Trim(Cells(j, cont必須列)) <> "" Then
                                A01_07_ImageFileItmHissuWK = 先頭以外に改行付加(A01_07_ImageFileItmHissuWK) & hinagataグループ名指定のhinagata変換(hinagataForm, "01_07_01_ImageFileItmHissu部品.txt", hairetu_qq) & vbCrLf
                            End If
                        ElseIf Trim(Left(UCase(Cells(j, cont属性列)), 6)) = "BIGINT" Then
                            ' Non-element BIGINT items that are not image or file items use the
                            ' Long template. Everything else falls through to the plain item
                            ' template.
                            A01_04_EntityItmsWK = 先頭以外に改行付加(A01_04_EntityItmsWK) & hinagataグループ名指定のhinagata変換(hinagataForm, "01_04_04_EntityItmLong部品.txt", hairetu_qq) & vbCrLf
                        Else

                            A01_04_EntityItmsWK = 先頭以外に改行付加(A01_04_EntityItmsWK) & hinagataグループ名指定のhinagata変換(hinagataForm, "01_04_01_EntityItm部品.txt", hairetu_qq) & vbCrLf

                        End If
                    End If


                End If

                ' One label line per item, in the form tableCamel + "Form." + itemCamel +
                ' "=『display name』". 文字列変換 replaces the two placeholders with the values in
                ' hairetu_qq.
                messagesProperties1WKMain = messagesProperties1WKMain & 文字列変換(キャメル変換(Cells(cont当テーブルID行, cont当テーブルID列), False) & "Form.■{item_name}■=『■{ItmJpnName}■』", hairetu_qq) & vbCrLf

                ' The list form gets one key per index from [0] to [LIST_MAXLINE - 1]. A
                ' table with 3 items yields 30 label lines, plus 10 typeMismatch lines for each
                ' BIGINT or DATE item.
                For aa = 0 To CInt(LIST_MAXLINE) - 1

                    ' The same label is repeated for every list index, so this section grows as
                    ' the number of items times LIST_MAXLINE.
                    messagesProperties1WKList = messagesProperties1WKList & 文字列変換(キャメル変換(Cells(cont当テーブルID行, cont当テーブルID列), False) & "FormList[" & aa & "].■{item_name}■=『■{ItmJpnName}■』", hairetu_qq) & vbCrLf

                    If Trim(Left(UCase(Cells(j, cont属性列)), 6)) = "BIGINT" Then
                        messagesProperties2WKList = messagesProperties2WKList & "typeMismatch." & 文字列変換(キャメル変換(Cells(cont当テーブルID行, cont当テーブルID列), False) & "FormList[" & aa & "].■{item_name}■=『■{ItmJpnName}■』は数字で入力してください", hairetu_qq) & vbCrLf
                    ElseIf Trim(UCase(Left(Cells(j, cont属性列), 4))) = "DATE" Then
                        messagesProperties2WKList = messagesProperties2WKList & "typeMismatch." & 文字列変換(キャメル変換(Cells(cont当テーブルID行, cont当テーブルID列), False) & "FormList[" & aa & "].■{item_name}■=『■{ItmJpnName}■』は日付形式（yyyy/MM/dd）で入力してください", hairetu_qq) & vbCrLf
                    End If

                Next
                ' JoinP messages are written once per item, with no list index. Unlike the JoinC
                ' messages they include primary-key items, because no key test is made here.
                If tblKbn = "親" Or tblKbn = "親子" Then

                    messagesProperties1WKMain_Joinp = messagesProperties1WKMain_Joinp & 文字列変換(キャメル変換(Cells(cont当テーブルID行, cont当テーブルID列), False) & "JoinPForm.■{item_name}■=『■{ItmJpnName}■』", hairetu_qq) & vbCrLf


                    If Trim(Left(UCase(Cells(j, cont属性列)), 6)) = "BIGINT" Then
                        messagesProperties2WKMain_Joinp = messagesProperties2WKMain_Joinp & "typeMismatch." & 文字列変換(キャメル変換(Cells(cont当テーブルID行, cont当テーブルID列), False) & "JoinPForm.■{item_name}■=『■{ItmJpnName}■』は数字で入力してください", hairetu_qq) & vbCrLf
                    ElseIf Trim(UCase(Left(Cells(j, cont属性列), 4))) = "DATE" Then
                        groupOrder2sWK = 先頭以外に改行付加(groupOrder2sWK) & vbTab & "@DateTimeFormat(pattern = ""yyyy/MM/dd"")"
                        messagesProperties2WKMain_Joinp = messagesProperties2WKMain_Joinp & "typeMismatch." & 文字列変換(キャメル変換(Cells(cont当テーブルID行, cont当テーブルID列), False) & "JoinPForm.■{item_name}■=『■{ItmJpnName}■』は日付形式（yyyy/MM/dd）で入力してください", hairetu_qq) & vbCrLf
                    End If
                End If


                ' The JoinC part repeats the main-form template choice, but it writes into
                ' EntityChildItms and skips rows listed in 子テーブル主キーArray.
                If tblKbn = "子" Or tblKbn = "親子" Then
                    isJoinChildItmFlg = False
                    ' Primary-key items get no JoinC field and no JoinCFormList messages.
                    For j_parent = 0 To UBound(子テーブル主キーArray)
                        If LCase(Cells(j, cont項目名ID列)) = 子テーブル主キーArray(j_parent) Then
                            isJoinChildItmFlg = True
                        End If
                    Next
                    If isJoinChildItmFlg = False Then
                        ' Slots 6 and 7 were already overwritten the same way by the main-form
                        ' branch when this row is a DB element. The values set here are therefore
                        ' the same.
                        If dbELEMENTSFlg = True Then
                            If Trim(Left(UCase(Cells(j, cont属性列)), 6)) = "BIGINT" Then
                                hairetu_qq(6, 2) = vbTab & "//DbELEMENTSでのチェックはControllerで行う" & IIf(Cells(j, cont必須列) <> "", vbCrLf & vbTab & "@NotNull(groups={GroupOrder1.class})", "")
                                hairetu_qq(7, 2) = ""
                                A01_04_EntityChildItmsWK = 先頭以外に改行付加(A01_04_EntityChildItmsWK) & hinagataグループ名指定のhinagata変換(hinagataForm, "01_04_04_EntityItmLong部品.txt", hairetu_qq) & vbCrLf
                            Else
                                hairetu_qq(6, 2) = vbTab & "//DbELEMENTSでのチェックはControllerで行う" & IIf(Cells(j, cont必須列) <> "", vbCrLf & vbTab & "@NotBlank(groups={GroupOrder1.class})", "")
                                A01_04_EntityChildItmsWK = 先頭以外に改行付加(A01_04_EntityChildItmsWK) & hinagataグループ名指定のhinagata変換(hinagataForm, "01_04_02_EntityItmForElement部品.txt", hairetu_qq) & vbCrLf
                            End If
                        Else
                            If Trim(UCase(Left(Cells(j, cont属性列), 4))) = "DATE" Then
                                A01_04_EntityChildItmsWK = 先頭以外に改行付加(A01_04_EntityChildItmsWK) & hinagataグループ名指定のhinagata変換(hinagataForm, "01_04_03_EntityItmDate部品.txt", hairetu_qq) & vbCrLf
                            Else
                                If Left(Cells(j, cont項目チェック内容列), Len("画像")) = "画像" Then
                                    hairetu_qq(8, 1) = "■{ImageFileOrFile}■"
                                    hairetu_qq(8, 2) = "ImageFile"
                                    A01_04_EntityChildItmsWK = 先頭以外に改行付加(A01_04_EntityChildItmsWK) & hinagataグループ名指定のhinagata変換(hinagataForm, "01_04_05_ImageFileItm部品.txt", hairetu_qq) & vbCrLf
                                    If Trim(Cells(j, cont必須列)) <> "" Then
                                        ' In the child block the required fragment of an image or
                                        ' file item goes directly into the child entity text.
                                        ' There is no separate 01_07 block for the JoinC form.
                                        A01_04_EntityChildItmsWK = 先頭以外に改行付加(A01_04_EntityChildItmsWK) & hinagataグループ名指定のhinagata変換(hinagataForm, "01_07_01_ImageFileItmHissu部品.txt", hairetu_qq) & vbCrLf
                                    End If
                                ElseIf Left(Cells(j, cont項目チェック内容列), Len("ファイル")) = "ファイル" Then
                                    hairetu_qq(8, 1) = "■{ImageFileOrFile}■"
                                    hairetu_qq(8, 2) = "File"
                                    A01_04_EntityChildItmsWK = 先頭以外に改行付加(A01_04_EntityChildItmsWK) & hinagataグループ名指定のhinagata変換(hinagataForm, "01_04_05_ImageFileItm部品.txt", hairetu_qq) & vbCrLf
                                    If Trim(Cells(j, cont必須列)) <> "" Then
                                        A01_04_EntityChildItmsWK = 先頭以外に改行付加(A01_04_EntityChildItmsWK) & hinagataグループ名指定のhinagata変換(hinagataForm, "01_07_01_ImageFileItmHissu部品.txt", hairetu_qq) & vbCrLf
                                    End If
                                ElseIf Trim(Left(UCase(Cells(j, cont属性列)), 6)) = "BIGINT" Then
                                    A01_04_EntityChildItmsWK = 先頭以外に改行付加(A01_04_EntityChildItmsWK) & hinagataグループ名指定のhinagata変換(hinagataForm, "01_04_04_EntityItmLong部品.txt", hairetu_qq) & vbCrLf
                                Else

                                    A01_04_EntityChildItmsWK = 先頭以外に改行付加(A01_04_EntityChildItmsWK) & hinagataグループ名指定のhinagata変換(hinagataForm, "01_04_01_EntityItm部品.txt", hairetu_qq) & vbCrLf

                                End If
                            End If

                        End If


                        ' C_JOIN_DSP_DEFAULT_SIZE must convert with CInt. It sets how many
                        ' JoinCFormList indexes get keys: 5 gives [0] to [4].
                        For aa = 0 To CInt(C_JOIN_DSP_DEFAULT_SIZE) - 1
                            ' One label line per JoinCFormList index. A table with 4 non-key items
                            ' and a size of 5 gives 20 lines.
                            messagesProperties1WKMain_Joinc = messagesProperties1WKMain_Joinc & 文字列変換(キャメル変換(Cells(cont当テーブルID行, cont当テーブルID列), False) & "JoinCFormList[" & aa & "].■{item_name}■=『■{ItmJpnName}■』", hairetu_qq) & vbCrLf

                            If Trim(Left(UCase(Cells(j, cont属性列)), 6)) = "BIGINT" Then
                                messagesProperties2WKMain_Joinc = messagesProperties2WKMain_Joinc & "typeMismatch." & 文字列変換(キャメル変換(Cells(cont当テーブルID行, cont当テーブルID列), False) & "JoinCFormList[" & aa & "].■{item_name}■=『■{ItmJpnName}■』は数字で入力してください", hairetu_qq) & vbCrLf
                            ElseIf Trim(UCase(Left(Cells(j, cont属性列), 4))) = "DATE" Then
                                messagesProperties2WKMain_Joinc = messagesProperties2WKMain_Joinc & "typeMismatch." & 文字列変換(キャメル変換(Cells(cont当テーブルID行, cont当テーブルID列), False) & "JoinCFormList[" & aa & "].■{item_name}■=『■{ItmJpnName}■』は日付形式（yyyy/MM/dd）で入力してください", hairetu_qq) & vbCrLf
                            End If

                        Next

                    End If
                End If

            End If

            ' The search-form part runs only for rows with a search type in column 15, including
            ' the timestamp rows skipped above.
            If Cells(j, cont検索項目一致条件) <> "" Then

                ' The search-side type checks use the same test as the main form: free input, or
                ' an element entered through 検索・入力Ajax.
                If Cells(j, contコード値指定列) = "" Or (Cells(j, contコード値指定列) <> "" And Cells(j, cont項目チェック内容列) = "検索・入力Ajax") Then
                    ' Trim is applied after Left here and before Left in the main part. The result
                    ' is the same because the result of Left is trimmed and then compared.
                    If Trim(UCase(Left(Cells(j, cont属性列), 6))) = "BIGINT" Then
                        ' A FromTo search splits the item into ...From and ...To fields, each with
                        ' its own message key.
                        If Cells(j, cont検索項目一致条件) = "FromTo" Then
                            messagesProperties2WKSrch = messagesProperties2WKSrch & "typeMismatch." & 文字列変換(キャメル変換(Cells(cont当テーブルID行, cont当テーブルID列), False) & "SrchForm.■{item_name}■From=『■{ItmJpnName}■From』は数字で入力してください", hairetu_qq) & vbCrLf
                            messagesProperties2WKSrch = messagesProperties2WKSrch & "typeMismatch." & 文字列変換(キャメル変換(Cells(cont当テーブルID行, cont当テーブルID列), False) & "SrchForm.■{item_name}■To=『■{ItmJpnName}■To』は数字で入力してください", hairetu_qq) & vbCrLf
                        Else
                            '旧ソースではLong型を超える値で、検索すると（２，３ページ目）エラーになっていたため、
                            '              Int型からLong型に変更した
                            messagesProperties2WKSrch = messagesProperties2WKSrch & "typeMismatch." & 文字列変換(キャメル変換(Cells(cont当テーブルID行, cont当テーブルID列), False) & "SrchForm.■{item_name}■=『■{ItmJpnName}■』は数字で入力してください", hairetu_qq) & vbCrLf
                        End If
                    ElseIf Trim(UCase(Left(Cells(j, cont属性列), 4))) <> "DATE" Then
                        ' In the search form only non-DATE, non-BIGINT items get a @Size bound.
                        ' DATE items get only typeMismatch messages, further down.
                        keta = 属性の桁数算出(j)
                        groupOrder1sSrchWK = 先頭以外に改行付加(groupOrder1sSrchWK) & vbTab & "@Size(min = 0, max = " & keta & ", groups={GroupOrder1.class})"
                    End If
                End If

                ' Column 9 is split again even though the main part split it too, because the main
                ' part is skipped for the two timestamp rows.
                If Cells(j, contコード値指定列) <> "" Then
                    Split_ELEMENTS_CODE = Split(Cells(j, contコード値指定列), ".")
                    If UBound(Split_ELEMENTS_CODE) = 3 Then
                        dbELEMENTSSrchFlg = True
                    ElseIf UBound(Split_ELEMENTS_CODE) = 1 Then
                        fixELEMENTSSrchFlg = True

                        ' Search checkbox items are kept out of the isCheckEle block. They get
                        ' their own template below, carrying the element code.
                        If Left(Cells(j, cont項目チェック内容列), Len("検索チェックボックス")) <> "検索チェックボックス" Then
                            ' isCheckElesSrch_qqWK also raises an error on duplicate keys, so two
                            ' search rows with the same camel-cased name stop the run.
                            isCheckEleWK = New Scripting.Dictionary
                            isCheckEleWK.Add("■{ItmJpnName}■", Trim(Cells(j, cont項目名日本語列)))
                            isCheckEleWK.Add("■{Item_name}■", キャメル変換(Cells(j, cont項目名ID列), True))
                            isCheckEleWK.Add("■{item_name}■", キャメル変換(Cells(j, cont項目名ID列), False))
                            isCheckEleWK.Add("■{ELEMENTS_CODE}■", Split_ELEMENTS_CODE(1))
                            isCheckElesSrch_qqWK.Add(キャメル変換(Cells(j, cont項目名ID列), False), isCheckEleWK)
                        End If

                    End If
                Else
                    ' Free-input search rows record their check imports in the search dictionary,
                    ' so the search form imports only the annotations it uses.
                    If Trim(UCase(Left(Cells(j, cont属性列), 4))) <> "DATE" And Trim(Left(UCase(Cells(j, cont属性列)), 6)) <> "BIGINT" Then
                        チェック関数 = チェック関数設定(j, importValidationsSrch_qqWK)
                        groupOrder2sSrchWK = 先頭以外に改行付加(groupOrder2sSrchWK) & チェック関数

                    End If

                End If


                ' These slots are overwritten for each search row. Rows without a search type
                ' leave the previous row's values here.
                hairetu_qq(8, 1) = "■{03_01_01_GroupOrder1s}■"
                hairetu_qq(8, 2) = groupOrder1sSrchWK

                hairetu_qq(9, 1) = "■{03_01_01_GroupOrder2s}■"
                hairetu_qq(9, 2) = groupOrder2sSrchWK


                ' DATE is tested before the DB-element flag, so a DATE item always uses a date
                ' template in the search form.
                If Trim(UCase(Left(Cells(j, cont属性列), 4))) = "DATE" Then
                    ' DATE items take one of the two date templates, depending on whether the
                    ' search type is FromTo.
                    If Cells(j, cont検索項目一致条件) = "FromTo" Then
                        A03_02_EntityItmsWK = 先頭以外に改行付加(A03_02_EntityItmsWK) & hinagataグループ名指定のhinagata変換(hinagataForm, "03_02_01_EntityItmDateFromTo部品.txt", hairetu_qq) & vbCrLf
                        ' A FromTo date search gets typeMismatch keys for both the From and the To
                        ' field, and no key for the plain field name.
                        messagesProperties2WKSrch = messagesProperties2WKSrch & "typeMismatch." & 文字列変換(キャメル変換(Cells(cont当テーブルID行, cont当テーブルID列), False) & "SrchForm.■{item_name}■From=『■{ItmJpnName}■From』は日付形式（yyyy/MM/dd）で入力してください", hairetu_qq) & vbCrLf
                        messagesProperties2WKSrch = messagesProperties2WKSrch & "typeMismatch." & 文字列変換(キャメル変換(Cells(cont当テーブルID行, cont当テーブルID列), False) & "SrchForm.■{item_name}■To=『■{ItmJpnName}■To』は日付形式（yyyy/MM/dd）で入力してください", hairetu_qq) & vbCrLf
                    Else

                        A03_02_EntityItmsWK = 先頭以外に改行付加(A03_02_EntityItmsWK) & hinagataグループ名指定のhinagata変換(hinagataForm, "03_02_04_EntityItmDate部品.txt", hairetu_qq) & vbCrLf
                        messagesProperties2WKSrch = messagesProperties2WKSrch & "typeMismatch." & 文字列変換(キャメル変換(Cells(cont当テーブルID行, cont当テーブルID列), False) & "SrchForm.■{item_name}■=『■{ItmJpnName}■』は日付形式（yyyy/MM/dd）で入力してください", hairetu_qq) & vbCrLf

                    End If

                ElseIf dbELEMENTSSrchFlg = True Then
                    ' DB element search items split only on BIGINT: Long element template or plain
                    ' element template.
                    If Trim(Left(UCase(Cells(j, cont属性列)), 6)) = "BIGINT" Then
                        A03_02_EntityItmsWK = 先頭以外に改行付加(A03_02_EntityItmsWK) & hinagataグループ名指定のhinagata変換(hinagataForm, "03_01_06_EntityItmForElementLong部品.txt", hairetu_qq) & vbCrLf

                    Else
                        A03_02_EntityItmsWK = 先頭以外に改行付加(A03_02_EntityItmsWK) & hinagataグループ名指定のhinagata変換(hinagataForm, "03_01_03_EntityItmForElement部品.txt", hairetu_qq) & vbCrLf

                    End If
                Else
                    ' Non-element, non-DATE FromTo items are split between the numeric and the
                    ' string range template.
                    If Cells(j, cont検索項目一致条件) = "FromTo" Then
                        If Trim(UCase(Left(Cells(j, cont属性列), 6))) = "BIGINT" Then
                            A03_02_EntityItmsWK = 先頭以外に改行付加(A03_02_EntityItmsWK) & hinagataグループ名指定のhinagata変換(hinagataForm, "03_02_03_EntityItmNumFromTo部品.txt", hairetu_qq) & vbCrLf
                        Else
                            A03_02_EntityItmsWK = 先頭以外に改行付加(A03_02_EntityItmsWK) & hinagataグループ名指定のhinagata変換(hinagataForm, "03_02_02_EntityItmStrFromTo部品.txt", hairetu_qq) & vbCrLf
                        End If

                    Else
                        ' A search checkbox item can also be a fixed element. In that case
                        ' ■{ELEMENTS_CODE}■ gets the code, and otherwise it is empty.
                        If Left(Cells(j, cont項目チェック内容列), Len("検索チェックボックス")) = "検索チェックボックス" Then
                            hairetu_qq(10, 1) = "■{ELEMENTS_CODE}■"
                            ' AndAlso skips the UBound test when column 9 is empty, so
                            ' Split_ELEMENTS_CODE is read only after it was split from this same
                            ' row.
                            If Cells(j, contコード値指定列) <> "" AndAlso UBound(Split_ELEMENTS_CODE) = 1 Then
                                hairetu_qq(10, 2) = Split_ELEMENTS_CODE(1)
                            Else
                                hairetu_qq(10, 2) = ""
                            End If
                            A03_02_EntityItmsWK = 先頭以外に改行付加(A03_02_EntityItmsWK) & hinagataグループ名指定のhinagata変換(hinagataForm, "03_01_04_EntityItm検索チェックボックス部品.txt", hairetu_qq) & vbCrLf
                        Else
                            If Trim(Left(UCase(Cells(j, cont属性列)), 6)) = "BIGINT" Then
                                A03_02_EntityItmsWK = 先頭以外に改行付加(A03_02_EntityItmsWK) & hinagataグループ名指定のhinagata変換(hinagataForm, "03_01_05_EntityItmLong部品.txt", hairetu_qq) & vbCrLf
                            Else
                                A03_02_EntityItmsWK = 先頭以外に改行付加(A03_02_EntityItmsWK) & hinagataグループ名指定のhinagata変換(hinagataForm, "03_01_02_EntityItm部品.txt", hairetu_qq) & vbCrLf
                            End If
                        End If

                    End If
                End If

                ' Label keys follow the same From/To split as the typeMismatch keys, so every
                ' search field has one label.
                If Cells(j, cont検索項目一致条件) = "FromTo" Then
                    messagesProperties1WKSrch = messagesProperties1WKSrch & 文字列変換(キャメル変換(Cells(cont当テーブルID行, cont当テーブルID列), False) & "SrchForm.■{item_name}■From=『■{ItmJpnName}■From』", hairetu_qq) & vbCrLf
                    messagesProperties1WKSrch = messagesProperties1WKSrch & 文字列変換(キャメル変換(Cells(cont当テーブルID行, cont当テーブルID列), False) & "SrchForm.■{item_name}■To=『■{ItmJpnName}■To』", hairetu_qq) & vbCrLf
                Else
                    messagesProperties1WKSrch = messagesProperties1WKSrch & 文字列変換(キャメル変換(Cells(cont当テーブルID行, cont当テーブルID列), False) & "SrchForm.■{item_name}■=『■{ItmJpnName}■』", hairetu_qq) & vbCrLf
                End If

            End If

            ' A single row setting a flag is enough to make the matching shared fragment appear
            ' once for the whole table.
            If dbELEMENTSSrchFlg = True Then
                ' The four assignments below only ever raise flags. Once a flag is True for one
                ' row, later rows cannot lower it.
                publicDbELEMENTSSrchFlg = True
            End If

            If dbELEMENTSFlg = True Then
                publicDbELEMENTSFlg = True
            End If

            If fixELEMENTSSrchFlg = True Then
                publicFixELEMENTSSrchFlg = True
            End If

            If fixELEMENTSFlg = True Then
                publicFixELEMENTSFlg = True
            End If

            If dbELEMENTSJoincFlg = True Then
                publicJoinChildDbELEMENTSFlg = True
            End If

            If fixELEMENTSJoincFlg = True Then
                publicJoinChildFixELEMENTSFlg = True
            End If
            ' Moves to the next row. The loop test reads the id cell of that row, so the walk ends
            ' at the first empty one.
            j = j + 1
        Loop

        ' Entries come out in this order: title comment, main, JoinP, JoinC, search, list. They
        ' are appended to the text passed in, so several tables accumulate in one text.
        messagesProperties1WK = messagesProperties1WK & messagesProperties1WKMain & messagesProperties1WKMain_Joinp & messagesProperties1WKMain_Joinc & messagesProperties1WKSrch & messagesProperties1WKList
        ' The second text gets no title comment line, only the typeMismatch entries in the same
        ' section order.
        messagesProperties2WK = messagesProperties2WK & messagesProperties2WKMain & messagesProperties2WKMain_Joinp & messagesProperties2WKMain_Joinc & messagesProperties2WKSrch & messagesProperties2WKList

        ' Scripting.Dictionary enumerates keys in insertion order. Imports therefore follow first
        ' use, each appearing once thanks to the Exists checks.
        For Each qqKeyWK In importValidations_qqWK

            ' A fresh array for each import, so only ■{validation}■ is substituted in the import
            ' fragment.
            ReDim hairetu_qq_qq(100, 2)
            hairetu_qq_qq(1, 1) = "■{validation}■"
            hairetu_qq_qq(1, 2) = qqKeyWK

            ' Import lines are joined by 先頭以外に改行付加 with no CrLf after the last one, unlike the
            ' entity blocks, which end each fragment with vbCrLf.
            A01_01_importValidationsWK = 先頭以外に改行付加(A01_01_importValidationsWK) & hinagataグループ名指定のhinagata変換(hinagataForm, "01_01_importValidation部品.txt", hairetu_qq_qq)

        Next

        ' The isCheckEle fragments are produced in the order the fixed-element rows appear, one
        ' per distinct camel-cased item name.
        For Each qqKeyWK In isCheckEles_qqWK

            ReDim hairetu_qq_qq(100, 2)
            ' Each stored dictionary supplies the four values saved for its row, so the fragment
            ' does not depend on hairetu_qq.
            isCheckEleWK = isCheckEles_qqWK.Item(qqKeyWK)

            hairetu_qq_qq(1, 1) = "■{ItmJpnName}■"
            hairetu_qq_qq(1, 2) = isCheckEleWK.Item("■{ItmJpnName}■")

            hairetu_qq_qq(2, 1) = "■{Item_name}■"
            hairetu_qq_qq(2, 2) = isCheckEleWK.Item("■{Item_name}■")

            hairetu_qq_qq(3, 1) = "■{item_name}■"
            hairetu_qq_qq(3, 2) = isCheckEleWK.Item("■{item_name}■")

            hairetu_qq_qq(4, 1) = "■{ELEMENTS_CODE}■"
            hairetu_qq_qq(4, 2) = isCheckEleWK.Item("■{ELEMENTS_CODE}■")

            A01_05_isCheckElesWK = 先頭以外に改行付加(A01_05_isCheckElesWK) & hinagataグループ名指定のhinagata変換(hinagataForm, "01_05_isCheckEle部品.txt", hairetu_qq_qq)
        Next

        ' Shared fragments are rendered with an empty substitution array, so no values from the
        ' last item reach them.
        ReDim hairetu_qq_qq(100, 2)

        If publicDbELEMENTSFlg = True Then
            ' The shared fragment is assigned, not appended, so it appears once however many rows
            ' raised the flag.
            A01_03_publicDbELEMENTSWK = hinagataグループ名指定のhinagata変換(hinagataForm, "01_03_publicDbELEMENTS部品.txt", hairetu_qq_qq) & vbCrLf
        End If

        If publicFixELEMENTSFlg = True Then
            A01_02_publicFixELEMENTSWK = hinagataグループ名指定のhinagata変換(hinagataForm, "01_02_publicFixELEMENTS部品.txt", hairetu_qq_qq) & vbCrLf
        End If
        ' The join-child form reuses the main-form templates for its public element declarations;
        ' only the flags differ.
        If publicJoinChildDbELEMENTSFlg = True Then
            A01_03_publicJoinChildDbELEMENTSWK = hinagataグループ名指定のhinagata変換(hinagataForm, "01_03_publicDbELEMENTS部品.txt", hairetu_qq_qq) & vbCrLf
        End If

        If publicJoinChildFixELEMENTSFlg = True Then
            A01_02_publicJoinChildFixELEMENTSWK = hinagataグループ名指定のhinagata変換(hinagataForm, "01_02_publicFixELEMENTS部品.txt", hairetu_qq_qq) & vbCrLf
        End If

        ' The search imports come from importValidationsSrch_qqWK, which only search rows fill. A
        ' name needed only by the main form never appears here.
        For Each qqKeyWK In importValidationsSrch_qqWK
            ReDim hairetu_qq_qq(100, 2)
            hairetu_qq_qq(1, 1) = "■{validation}■"
            hairetu_qq_qq(1, 2) = qqKeyWK
            A03_00_importValidationsWK = 先頭以外に改行付加(A03_00_importValidationsWK) & hinagataグループ名指定のhinagata変換(hinagataForm, "03_01_01_importValidation部品.txt", hairetu_qq_qq)
        Next

        ' Search checkbox items were kept out of this dictionary, so they get no isCheckEle
        ' fragment here.
        For Each qqKeyWK In isCheckElesSrch_qqWK
            ReDim hairetu_qq_qq(100, 2)
            isCheckEleWK = isCheckElesSrch_qqWK.Item(qqKeyWK)
            hairetu_qq_qq(1, 1) = "■{ItmJpnName}■"
            hairetu_qq_qq(1, 2) = isCheckEleWK.Item("■{ItmJpnName}■")

            hairetu_qq_qq(2, 1) = "■{Item_name}■"
            hairetu_qq_qq(2, 2) = isCheckEleWK.Item("■{Item_name}■")

            hairetu_qq_qq(3, 1) = "■{item_name}■"
            hairetu_qq_qq(3, 2) = isCheckEleWK.Item("■{item_name}■")

            hairetu_qq_qq(4, 1) = "■{ELEMENTS_CODE}■"
            hairetu_qq_qq(4, 2) = isCheckEleWK.Item("■{ELEMENTS_CODE}■")
            A03_03_isCheckElesWK = 先頭以外に改行付加(A03_03_isCheckElesWK) & hinagataグループ名指定のhinagata変換(hinagataForm, "03_03_isCheckEle部品.txt", hairetu_qq_qq)
        Next

        ReDim hairetu_qq_qq(100, 2)

        If publicDbELEMENTSSrchFlg = True Then
            ' The search form also reuses the 01_ public element templates.
            A03_00_publicDbELEMENTSWK = hinagataグループ名指定のhinagata変換(hinagataForm, "01_03_publicDbELEMENTS部品.txt", hairetu_qq_qq) & vbCrLf
        End If

        If publicFixELEMENTSSrchFlg = True Then
            ' The search form uses the same public fixed-element fragment as the main form, but
            ' under its own search flag.
            A03_00_publicFixELEMENTSWK = hinagataグループ名指定のhinagata変換(hinagataForm, "01_02_publicFixELEMENTS部品.txt", hairetu_qq_qq) & vbCrLf
        End If

    End Sub

    ''' <summary>
    ''' Maps the check-kind text of row i to one GroupOrder2 annotation, usually followed by a
    ''' start/end-space annotation, and returns those lines. Each annotation name used is added to
    ''' mapWK once, so the caller can write one import per name. An unknown or empty kind returns an
    ''' empty string and leaves mapWK unchanged.
    ''' </summary>
    Private Function チェック関数設定(ByRef i As Integer, ByRef mapWK As Scripting.Dictionary)
        Dim チェック関数WK
        Dim j_WK
        Dim j_WK2
        チェック関数WK = ""
        j_WK = ""             'メソッド名
        j_WK2 = ""            'メソッド名

        ' The exact 'シーケンス(テーブル内SEQ数字)' test must stay before the five-character 'シーケンス' prefix
        ' test below, or this kind would get CheckHalfLetterDigitBig instead.
        If Cells(i, cont項目チェック内容列) = "シーケンス(テーブル内SEQ数字)" Then
            ' For example, this exact kind gives the CheckHalfDigit line followed by the
            ' CheckHalfStartEndSpace line, and both names go into mapWK.
            j_WK = "CheckHalfDigit"
            j_WK2 = "先頭最後半角空白チェック"

        ElseIf Left(Cells(i, cont項目チェック内容列), 5) = "シーケンス" Or Cells(i, cont項目チェック内容列) = "半角英数字大文字のみ" Then
            ' Any other kind that starts with シーケンス, such as シーケンス(英数字), shares this branch with
            ' 半角英数字大文字のみ.
            j_WK = "CheckHalfLetterDigitBig"
            j_WK2 = "先頭最後半角空白チェック"
        ElseIf Cells(i, cont項目チェック内容列) = "自動作成パスワード" Or Cells(i, cont項目チェック内容列) = "半角英数字" Then
            j_WK = "CheckHalfLetterDigit"
            j_WK2 = "先頭最後半角空白チェック"
        ElseIf Cells(i, cont項目チェック内容列) = "半角" Or Cells(i, cont項目チェック内容列) = "画像" Or Cells(i, cont項目チェック内容列) = "ファイル" Then
            ' These are exact matches, unlike the prefix tests used for 画像 and ファイル in the row
            ' walk. A longer kind that starts with 画像 gets no annotation here. These kinds also
            ' get no space check.
            j_WK = "CheckHalf"
        ElseIf Cells(i, cont項目チェック内容列) = "半角英数字記号" Then
            j_WK = "CheckHalfLetterDigitKigou"
            j_WK2 = "先頭最後半角空白チェック"

        ElseIf Cells(i, cont項目チェック内容列) = "半角英字" Then
            j_WK = "CheckHalfLetter"
            j_WK2 = "先頭最後半角空白チェック"

        ElseIf Cells(i, cont項目チェック内容列) = "半角英数字小文字のみ" Then
            j_WK = "CheckHalfLetterDigitSmall"
            j_WK2 = "先頭最後半角空白チェック"

        ElseIf Cells(i, cont項目チェック内容列) = "半角英字大文字のみ" Then
            j_WK = "CheckHalfLetterBig"
            j_WK2 = "先頭最後半角空白チェック"

        ElseIf Cells(i, cont項目チェック内容列) = "半角英字小文字のみ" Then
            j_WK = "CheckHalfLetterSmall"
            j_WK2 = "先頭最後半角空白チェック"

        ElseIf Cells(i, cont項目チェック内容列) = "半角カタカナ数字" Then
            j_WK = "CheckHalfKanaDigit"
            j_WK2 = "先頭最後半角空白チェック"

        ElseIf Cells(i, cont項目チェック内容列) = "半角数字" Then
            j_WK = "CheckHalfDigit"
            j_WK2 = "先頭最後半角空白チェック"
        ElseIf Cells(i, cont項目チェック内容列) = "半角カタカナ" Then
            j_WK = "CheckHalfKana"
            j_WK2 = "先頭最後半角空白チェック"

        ElseIf Cells(i, cont項目チェック内容列) = "全角" Then
            ' The three 全角 kinds get the full-width start/end-space check. All other kinds with a
            ' space check use the half-width one.
            j_WK = "CheckFull"
            j_WK2 = "先頭最後全角空白チェック"
        ElseIf Cells(i, cont項目チェック内容列) = "全角カタカナ" Then
            j_WK = "CheckFullKana"
            j_WK2 = "先頭最後全角空白チェック"
        ElseIf Cells(i, cont項目チェック内容列) = "全角ひらがな" Then
            j_WK = "CheckFullHira"
            j_WK2 = "先頭最後全角空白チェック"

        ElseIf Cells(i, cont項目チェック内容列) = "メールアドレスの書式" Then
            ' The e-mail, postal code and phone kinds get a single format annotation and no
            ' start/end-space check.
            j_WK = "CheckEmail"
        ElseIf Cells(i, cont項目チェック内容列) = "郵便番号（nnn-nnnn）" Then
            j_WK = "CheckPost"
        ElseIf Cells(i, cont項目チェック内容列) = "電話番号（半角数値とハイホン）" Then
            j_WK = "CheckTel"

        End If

        ' Kinds that leave j_WK2 empty get only the single annotation.
        If j_WK <> "" Then
            チェック関数WK = vbTab & "@" & j_WK & "(groups={GroupOrder2.class})"
            ' The key and value are both the annotation name. Exists prevents the error that Add
            ' would raise on a second item using the same check.
            If Not mapWK.Exists(j_WK) Then
                mapWK.Add(j_WK, j_WK)
            End If
            ' Each annotation line starts with a tab and lines are separated by vbCrLf, matching
            ' the format of the other annotation texts built in the row walk.
            If j_WK2 = "先頭最後半角空白チェック" Then
                チェック関数WK = チェック関数WK & vbCrLf & vbTab & "@CheckHalfStartEndSpace(groups={GroupOrder2.class})"
                If Not mapWK.Exists("CheckHalfStartEndSpace") Then
                    mapWK.Add("CheckHalfStartEndSpace", "CheckHalfStartEndSpace")
                End If
            ElseIf j_WK2 = "先頭最後全角空白チェック" Then
                チェック関数WK = チェック関数WK & vbCrLf & vbTab & "@CheckFullStartEndSpace(groups={GroupOrder2.class})"
                If Not mapWK.Exists("CheckFullStartEndSpace") Then
                    mapWK.Add("CheckFullStartEndSpace", "CheckFullStartEndSpace")
                End If
            End If
        End If
        ' Returns an empty string when no kind matched, so the caller still adds a line break but
        ' no annotation line.
        Return チェック関数WK
    End Function
    ''' <summary>
    ''' Builds three text blocks from the table's 大分類/中分類/小分類 elements: the Obj fields, the entity
    ''' imports, and the name fields for levels whose check is 検索・入力Ajax. 大分類 contributes only the
    ''' Lrg level, 中分類 adds Mid, and 小分類 adds Sml. An Obj field and its import appear only when that
    ''' level's KeyPk is set. With ChildFlg True, any level whose key column is one of the child
    ''' table's primary keys is left out.
    ''' </summary>
    Private Sub LrgmidsmlElements関連作成ForForm(ByRef A01_06_ObjsWK, ByRef import_Objs, ByRef element_Names, ByRef ChildFlg, ByRef 子テーブル主キーArray)
        ' Key of the current entry in テーブル内DbElement達マップ. The same key also looks up
        ' DbElement達マップ.
        Dim i
        Dim 分類WK
        Dim kt_keyWK As Scripting.Dictionary
        Dim kt_jpKWk As Scripting.Dictionary
        Dim ObjLrgWK
        Dim ObjMidWK
        Dim ObjSmlWK
        Dim j_parent
        Dim isChildKeyFlg_parent


        Dim hairetu_qq_qq(100, 2)

        ' Only the Objs block is reset here. import_Objs and element_Names are appended to, so the
        ' caller decides whether they start empty.
        A01_06_ObjsWK = ""
        ' Entries are visited in insertion order, so the Obj fields, imports and name fields
        ' follow the order in which the elements were registered for the table.
        For Each i In テーブル内DbElement達マップ
            ' The per-table entry, which gives the classification level, key ids, key column
            ' names, and the Pk and Chk settings for each level.
            kt_jpKWk = テーブル内DbElement達マップ.Item(i)

            ' A fresh array for each element, so the table and key values of the previous element
            ' never reach this element's fragments.
            ReDim hairetu_qq_qq(100, 2)
            ' Table and name values come from DbElement達マップ under the same key. Key ids and the
            ' Pk/Chk settings come from the per-table map.
            kt_keyWK = DbElement達マップ.Item(i)
            分類WK = kt_jpKWk.Item("分類WK")


            ' In the parent-side path every level is taken in; the child-side path below adds a
            ' primary-key test for each level.
            If ChildFlg = False Then
                ' 大分類 and 中分類 pass through all three levels of tests, so a 小分類 element gets Lrg,
                ' Mid and Sml fields.
                If 分類WK = "大分類" Or 分類WK = "中分類" Or 分類WK = "小分類" Then
                    ' An empty LrgKeyPk means no Obj field and no import for this level, although
                    ' a name field can still come from the Chk test below.
                    If kt_jpKWk.Item("■{LrgKeyPk}■") <> "" Then
                        hairetu_qq_qq(1, 1) = "■{LrgTbl}■"
                        hairetu_qq_qq(1, 2) = kt_keyWK.Item("■{LrgTbl}■")
                        hairetu_qq_qq(2, 1) = "■{lrgKeyId}■"
                        hairetu_qq_qq(2, 2) = kt_jpKWk.Item("■{lrgKeyId}■")
                        ObjLrgWK = hinagataグループ名指定のhinagata変換(hinagataForm, "01_06_01_ObjLrg部品.txt", hairetu_qq_qq) & vbCrLf
                        A01_06_ObjsWK = A01_06_ObjsWK & ObjLrgWK

                        ' Each import line is "import", a fixed package prefix, the table value
                        ' from DbElement達マップ, and a semicolon. Two elements that share a table
                        ' give the same import twice.
                        import_Objs = import_Objs & "import com.mireno.demo.entity." & kt_keyWK.Item("■{LrgTbl}■") & ";" & vbCrLf
                    End If
                    If kt_jpKWk.Item("■{LrgKeyChk}■") = "検索・入力Ajax" Then
                        ' From here on, slot 1 holds ■{item_name}■ instead of ■{LrgTbl}■ for this
                        ' element. The Mid and Sml fragments below read slots 3–6.
                        hairetu_qq_qq(1, 1) = "■{item_name}■"
                        hairetu_qq_qq(1, 2) = kt_keyWK.Item("■{lrgName}■")
                        element_Names = element_Names & hinagataグループ名指定のhinagata変換(hinagataForm, "03_01_07_EntityName部品.txt", hairetu_qq_qq) & vbCrLf
                    End If
                End If

                ' The Mid level is handled independently of the Lrg result, so a missing LrgKeyPk
                ' does not prevent the Mid Obj field.
                If 分類WK = "中分類" Or 分類WK = "小分類" Then
                    If kt_jpKWk.Item("■{MidKeyPk}■") <> "" Then
                        hairetu_qq_qq(3, 1) = "■{MidTbl}■"
                        hairetu_qq_qq(3, 2) = kt_keyWK.Item("■{MidTbl}■")
                        hairetu_qq_qq(4, 1) = "■{midKeyId}■"
                        hairetu_qq_qq(4, 2) = kt_jpKWk.Item("■{midKeyId}■")
                        ObjMidWK = hinagataグループ名指定のhinagata変換(hinagataForm, "01_06_02_ObjMid部品.txt", hairetu_qq_qq) & vbCrLf
                        A01_06_ObjsWK = A01_06_ObjsWK & ObjMidWK
                        import_Objs = import_Objs & "import com.mireno.demo.entity." & kt_keyWK.Item("■{MidTbl}■") & ";" & vbCrLf

                    End If
                    If kt_jpKWk.Item("■{MidKeyChk}■") = "検索・入力Ajax" Then
                        hairetu_qq_qq(1, 1) = "■{item_name}■"
                        hairetu_qq_qq(1, 2) = kt_keyWK.Item("■{midName}■")
                        element_Names = element_Names & hinagataグループ名指定のhinagata変換(hinagataForm, "03_01_07_EntityName部品.txt", hairetu_qq_qq) & vbCrLf
                    End If
                End If
                ' Only 小分類 elements reach the Sml level, and it reads slots 5 and 6.
                If 分類WK = "小分類" Then

                    If kt_jpKWk.Item("■{SmlKeyPk}■") <> "" Then

                        hairetu_qq_qq(5, 1) = "■{SmlTbl}■"
                        hairetu_qq_qq(5, 2) = kt_keyWK.Item("■{SmlTbl}■")
                        hairetu_qq_qq(6, 1) = "■{smlKeyId}■"
                        hairetu_qq_qq(6, 2) = kt_jpKWk.Item("■{smlKeyId}■")
                        ObjSmlWK = hinagataグループ名指定のhinagata変換(hinagataForm, "01_06_03_ObjSml部品.txt", hairetu_qq_qq) & vbCrLf
                        A01_06_ObjsWK = A01_06_ObjsWK & ObjSmlWK

                        import_Objs = import_Objs & "import com.mireno.demo.entity." & kt_keyWK.Item("■{SmlTbl}■") & ";" & vbCrLf


                    End If

                    If kt_jpKWk.Item("■{SmlKeyChk}■") = "検索・入力Ajax" Then
                        hairetu_qq_qq(1, 1) = "■{item_name}■"
                        hairetu_qq_qq(1, 2) = kt_keyWK.Item("■{smlName}■")
                        element_Names = element_Names & hinagataグループ名指定のhinagata変換(hinagataForm, "03_01_07_EntityName部品.txt", hairetu_qq_qq) & vbCrLf
                    End If
                End If
            Else
                ' In the child-side path each level is tested against the child primary keys
                ' separately, so one element can lose its Lrg level but keep Mid and Sml.
                If 分類WK = "大分類" Or 分類WK = "中分類" Or 分類WK = "小分類" Then
                    isChildKeyFlg_parent = False
                    For j_parent = 0 To UBound(子テーブル主キーArray)
                        ' The key id is lowercased before comparing, but the split 子テーブル主キー values
                        ' are compared exactly as written.
                        If LCase(kt_jpKWk.Item("■{lrgKeyIdCol}■")) = 子テーブル主キーArray(j_parent) Then
                            isChildKeyFlg_parent = True
                            Exit For
                        End If
                    Next
                    ' When the key column is a child primary key, both the Obj field and the name
                    ' field of this level are left out.
                    If isChildKeyFlg_parent = False Then


                        If kt_jpKWk.Item("■{LrgKeyPk}■") <> "" Then
                            hairetu_qq_qq(1, 1) = "■{LrgTbl}■"
                            hairetu_qq_qq(1, 2) = kt_keyWK.Item("■{LrgTbl}■")
                            hairetu_qq_qq(2, 1) = "■{lrgKeyId}■"
                            hairetu_qq_qq(2, 2) = kt_jpKWk.Item("■{lrgKeyId}■")
                            ObjLrgWK = hinagataグループ名指定のhinagata変換(hinagataForm, "01_06_01_ObjLrg部品.txt", hairetu_qq_qq) & vbCrLf
                            A01_06_ObjsWK = A01_06_ObjsWK & ObjLrgWK

                            import_Objs = import_Objs & "import com.mireno.demo.entity." & kt_keyWK.Item("■{LrgTbl}■") & ";" & vbCrLf

                        End If
                        If kt_jpKWk.Item("■{LrgKeyChk}■") = "検索・入力Ajax" Then
                            hairetu_qq_qq(1, 1) = "■{item_name}■"
                            hairetu_qq_qq(1, 2) = kt_keyWK.Item("■{lrgName}■")
                            element_Names = element_Names & hinagataグループ名指定のhinagata変換(hinagataForm, "03_01_07_EntityName部品.txt", hairetu_qq_qq) & vbCrLf
                        End If
                    End If
                End If

                ' The Mid test uses midKeyIdCol, so the level is dropped only when its own key
                ' column is a child key.
                If 分類WK = "中分類" Or 分類WK = "小分類" Then
                    isChildKeyFlg_parent = False
                    For j_parent = 0 To UBound(子テーブル主キーArray)
                        If LCase(kt_jpKWk.Item("■{midKeyIdCol}■")) = 子テーブル主キーArray(j_parent) Then
                            isChildKeyFlg_parent = True
                            Exit For
                        End If
                    Next
                    If isChildKeyFlg_parent = False Then
                        If kt_jpKWk.Item("■{MidKeyPk}■") <> "" Then
                            hairetu_qq_qq(3, 1) = "■{MidTbl}■"
                            hairetu_qq_qq(3, 2) = kt_keyWK.Item("■{MidTbl}■")
                            hairetu_qq_qq(4, 1) = "■{midKeyId}■"
                            hairetu_qq_qq(4, 2) = kt_jpKWk.Item("■{midKeyId}■")
                            ObjMidWK = hinagataグループ名指定のhinagata変換(hinagataForm, "01_06_02_ObjMid部品.txt", hairetu_qq_qq) & vbCrLf
                            A01_06_ObjsWK = A01_06_ObjsWK & ObjMidWK
                            import_Objs = import_Objs & "import com.mireno.demo.entity." & kt_keyWK.Item("■{MidTbl}■") & ";" & vbCrLf

                        End If
                        If kt_jpKWk.Item("■{MidKeyChk}■") = "検索・入力Ajax" Then
                            hairetu_qq_qq(1, 1) = "■{item_name}■"
                            hairetu_qq_qq(1, 2) = kt_keyWK.Item("■{midName}■")
                            element_Names = element_Names & hinagataグループ名指定のhinagata変換(hinagataForm, "03_01_07_EntityName部品.txt", hairetu_qq_qq) & vbCrLf
                        End If
                    End If
                End If

                ' The Sml test likewise uses smlKeyIdCol. Each of the three levels checks its own
                ' key column.
                If 分類WK = "小分類" Then
                    isChildKeyFlg_parent = False
                    For j_parent = 0 To UBound(子テーブル主キーArray)
                        If LCase(kt_jpKWk.Item("■{smlKeyIdCol}■")) = 子テーブル主キーArray(j_parent) Then
                            isChildKeyFlg_parent = True
                            Exit For
                        End If
                    Next
                    If isChildKeyFlg_parent = False Then
                        If kt_jpKWk.Item("■{SmlKeyPk}■") <> "" Then
                            hairetu_qq_qq(5, 1) = "■{SmlTbl}■"
                            hairetu_qq_qq(5, 2) = kt_keyWK.Item("■{SmlTbl}■")
                            hairetu_qq_qq(6, 1) = "■{smlKeyId}■"
                            hairetu_qq_qq(6, 2) = kt_jpKWk.Item("■{smlKeyId}■")
                            ObjSmlWK = hinagataグループ名指定のhinagata変換(hinagataForm, "01_06_03_ObjSml部品.txt", hairetu_qq_qq) & vbCrLf
                            A01_06_ObjsWK = A01_06_ObjsWK & ObjSmlWK
                            import_Objs = import_Objs & "import com.mireno.demo.entity." & kt_keyWK.Item("■{SmlTbl}■") & ";" & vbCrLf

                        End If
                        If kt_jpKWk.Item("■{SmlKeyChk}■") = "検索・入力Ajax" Then
                            hairetu_qq_qq(1, 1) = "■{item_name}■"
                            hairetu_qq_qq(1, 2) = kt_keyWK.Item("■{smlName}■")
                            element_Names = element_Names & hinagataグループ名指定のhinagata変換(hinagataForm, "03_01_07_EntityName部品.txt", hairetu_qq_qq) & vbCrLf
                        End If
                    End If
                End If
            End If

        Next

        ' Strips the final vbCrLf so the block fits its template placeholder without a trailing
        ' blank line. Two fragments "A" & vbCrLf & "B" & vbCrLf become "A" & vbCrLf & "B".
        If A01_06_ObjsWK <> "" Then
            ' This is safe on length because a non-empty block always ends with the vbCrLf added
            ' after each fragment.
            A01_06_ObjsWK = Left(A01_06_ObjsWK, Len(A01_06_ObjsWK) - Len(vbCrLf))
        End If

        ' The trim removes the last CrLf of the whole accumulated text, including text passed in
        ' by the caller, so only the final line loses its break.
        If import_Objs <> "" Then
            import_Objs = Left(import_Objs, Len(import_Objs) - Len(vbCrLf))
        End If

        If element_Names <> "" Then
            ' element_Names stays empty when no level uses 検索・入力Ajax, and the trim is skipped in
            ' that case.
            element_Names = Left(element_Names, Len(element_Names) - Len(vbCrLf))
        End If

    End Sub



End Class
