''' <summary>
''' Generates a Java entity source file for the table described on the sheet, and a separate key
''' class file when the table has more than one primary-key column. Tbl作成 drives the work by filling
''' a placeholder/value tag array and writing the template results. The helper builders return their
''' text blocks through ByRef parameters. The item builder must run before the primary-key count is
''' read. The classification builder must run before the ManyToOne builder, because the flag it sets
''' decides whether that builder runs. The join and element maps are shared lookups that these
''' methods only read.
''' </summary>
Public Class entity作成

    ''' <summary>
    ''' Collects the 14 tag pairs for the table-level template, each with the placeholder text in
    ''' column 1 and its value in column 2, then writes the entity file and, for composite keys, the
    ''' key file.
    ''' </summary>
    Sub Tbl作成()

        Dim A01_01_onPrePersistWK As Object
        Dim A01_02_onPreUpdateWK As Object
        Dim A01_03_EntityItmsWK As Object
        Dim A01_04_getEleNamesWK As Object
        Dim A01_01_TblPKEntityItmsWK As Object
        Dim PKCountWk As Object
        Dim A01_05_ObjsWK As Object
        Dim A01_06_getIdWk As Object
        Dim A01_07_OneToManyWK As Object
        Dim A01_08_ManyToOneWK As Object
        Dim ManyToOneFoundFlg As Object

        ' Rows 1 to 14 are used; row 0 and column 0 stay empty.
        Dim GenEntity_Base_TagRep = New Object(100, 2) {}
        GenEntity_Base_TagRep = New Object(100, 2) {}


        GenEntity_Base_TagRep(1, 1) = "■{prg_name}■"
        ' The same table ID is converted twice, with False here and True below, to fill the two
        ' placeholders that differ only in the case of their first letter.
        GenEntity_Base_TagRep(1, 2) = キャメル変換(Cells(cont当テーブルID行, cont当テーブルID列), False)
        GenEntity_Base_TagRep(2, 1) = "■{Prg_name}■"
        GenEntity_Base_TagRep(2, 2) = キャメル変換(Cells(cont当テーブルID行, cont当テーブルID列), True)
        GenEntity_Base_TagRep(3, 1) = "■{TITLE}■"
        GenEntity_Base_TagRep(3, 2) = Trim(UCase(Cells(cont当テーブル名行, cont当テーブル名列)))

        項目関連作成ForTbl(A01_01_onPrePersistWK, A01_02_onPreUpdateWK, A01_03_EntityItmsWK, A01_04_getEleNamesWK, A01_01_TblPKEntityItmsWK, PKCountWk, A01_06_getIdWk)

        ' Tags 4 to 8 read values set by 項目関連作成ForTbl, so that call has to come first.
        GenEntity_Base_TagRep(4, 1) = "■{01_01_onPrePersist}■"
        GenEntity_Base_TagRep(4, 2) = A01_01_onPrePersistWK
        GenEntity_Base_TagRep(5, 1) = "■{01_02_onPreUpdate}■"
        GenEntity_Base_TagRep(5, 2) = A01_02_onPreUpdateWK
        GenEntity_Base_TagRep(6, 1) = "■{01_03_EntityItms}■"
        GenEntity_Base_TagRep(6, 2) = A01_03_EntityItmsWK
        GenEntity_Base_TagRep(7, 1) = "■{01_04_getEleNames}■"
        GenEntity_Base_TagRep(7, 2) = A01_04_getEleNamesWK
        GenEntity_Base_TagRep(8, 1) = "■{01_01_TblPKEntityItms}■"
        GenEntity_Base_TagRep(8, 2) = A01_01_TblPKEntityItmsWK

        ' The flag is reset before the classification builder, which may switch it to True when a
        ' classification object already refers to this table's join parent.
        ManyToOneFoundFlg = False
        LrgmidsmlElements関連作成ForTbl(A01_05_ObjsWK, ManyToOneFoundFlg)

        GenEntity_Base_TagRep(9, 1) = "■{01_05_Objs}■"
        GenEntity_Base_TagRep(9, 2) = A01_05_ObjsWK

        GenEntity_Base_TagRep(10, 1) = "■{import_PK}■"
        ' The PK import and @IdClass text appear only for composite keys. For example, two rows
        ' marked in the PK column give PKCountWk = 2, so both texts are filled in. One key row
        ' gives empty strings, which blank out the placeholders.
        GenEntity_Base_TagRep(10, 2) = IIf(PKCountWk > 1, "import com.mireno.demo.entity.key." & キャメル変換(Cells(cont当テーブルID行, cont当テーブルID列), True) & "PK;", "")

        GenEntity_Base_TagRep(11, 1) = "■{IdClass_PK}■"
        GenEntity_Base_TagRep(11, 2) = IIf(PKCountWk > 1, "@IdClass(" & キャメル変換(Cells(cont当テーブルID行, cont当テーブルID列), True) & "PK.class)", "")

        GenEntity_Base_TagRep(12, 1) = "■{01_06_getId}■"
        GenEntity_Base_TagRep(12, 2) = A01_06_getIdWk

        OneToMany関連作成ForTbl(A01_07_OneToManyWK)

        GenEntity_Base_TagRep(13, 1) = "■{01_07_OneToMany}■"
        GenEntity_Base_TagRep(13, 2) = A01_07_OneToManyWK

        ' ManyToOne text is built only when no classification block matched the parent table, so
        ' the entity gets only one reference to that parent.
        If ManyToOneFoundFlg = False Then
            ManyToOne関連作成ForTbl(A01_08_ManyToOneWK)
        End If

        GenEntity_Base_TagRep(14, 1) = "■{01_08_ManyToOne}■"
        GenEntity_Base_TagRep(14, 2) = A01_08_ManyToOneWK

        ' The whole-entity template receives all 14 tags. The output file is named after tag 2,
        ' the True-variant conversion of the table ID, plus ".java".
        Dim base01_00_Tbl = hinagataグループ名指定のhinagata変換(hinagataEntity, "01_00_Tbl.txt", GenEntity_Base_TagRep)

        フォルダ指定File出力("\作成先フォルダ\demo-spring-mireno\src\main\java\com\mireno\demo\entity", GenEntity_Base_TagRep(2, 2) & ".java", base01_00_Tbl)

        ' The key class file is written only when there is more than one key column. It reuses the
        ' same tag array, so the key template can use the @Id item blocks from tag 8.
        If PKCountWk > 1 Then
            Dim base01_00_TblPK = hinagataグループ名指定のhinagata変換(hinagataEntityKey, "01_00_TblPK.txt", GenEntity_Base_TagRep)
            フォルダ指定File出力("\作成先フォルダ\demo-spring-mireno\src\main\java\com\mireno\demo\entity\key", GenEntity_Base_TagRep(2, 2) & "PK.java", base01_00_TblPK)
        End If

    End Sub

    ''' <summary>
    ''' Walks the item rows of the sheet and returns, through its ByRef parameters, the field
    ''' blocks, the key-class field blocks, the getter blocks for code-valued items, the getId
    ''' block, the lifecycle hook blocks and the number of key columns.
    ''' </summary>
    Private Sub 項目関連作成ForTbl(ByRef A01_01_onPrePersistWK As Object,
                              ByRef A01_02_onPreUpdateWK As Object,
                              ByRef A01_03_EntityItmsWK As Object,
                              ByRef A01_04_getEleNamesWK As Object,
                              ByRef A01_01_TblPKEntityItmsWK As Object,
                              ByRef PKCountWk As Object,
                              ByRef A01_06_getIdWk As Object)

        Dim FldRow As Object
        Dim PreSetInsDateWK As Object
        Dim PreSetUpdDateWK As Object
        ' Reused for every row. Rows 1 to 8 are overwritten each pass, but row 9 keeps the last
        ' code value once set. Rows 10 and 11 are added after the loop.
        Dim GenEntity_EntityItem_Tag = New Object(100, 2) {}
        Dim GenEntity_Base_TagRep = New Object(100, 2) {}
        Dim Split_ELEMENTS_CODE As Object
        Dim keyItmArgsWk As Object
        Dim PK_zokusei As Object
        Dim PK_Item_name As Object

        ' All text outputs start empty, so the checks against "" after the loop tell whether
        ' anything was generated.
        PreSetUpdDateWK = ""
        PreSetInsDateWK = ""
        A01_01_onPrePersistWK = ""
        A01_02_onPreUpdateWK = ""
        A01_03_EntityItmsWK = ""
        A01_04_getEleNamesWK = ""
        A01_01_TblPKEntityItmsWK = ""
        PKCountWk = 0

        GenEntity_EntityItem_Tag = New Object(100, 2) {}
        FldRow = cont項目開始行

        ' The first row with an empty item ID cell ends the item list. Rows after a gap are never
        ' read.
        While Cells(FldRow, cont項目名ID列) <> ""
            GenEntity_EntityItem_Tag(1, 1) = "■{item_name}■"
            GenEntity_EntityItem_Tag(1, 2) = キャメル変換(Cells(FldRow, cont項目名ID列), False)
            GenEntity_EntityItem_Tag(2, 1) = "■{item_nameCol}■"
            GenEntity_EntityItem_Tag(2, 2) = LCase(Trim(Cells(FldRow, cont項目名ID列)))
            GenEntity_EntityItem_Tag(3, 1) = "■{Item_name}■"
            GenEntity_EntityItem_Tag(3, 2) = キャメル変換(Cells(FldRow, cont項目名ID列), True)
            GenEntity_EntityItem_Tag(4, 1) = "■{ItmJpnName}■"
            GenEntity_EntityItem_Tag(4, 2) = Trim(Cells(FldRow, cont項目名日本語列))
            GenEntity_EntityItem_Tag(5, 1) = "■{@Id}■"
            GenEntity_EntityItem_Tag(5, 2) = ""

            ' Any non-blank mark in the PK column makes the field an @Id and counts it toward the
            ' composite-key decision.
            If Trim(Cells(FldRow, contPK列)) <> "" Then
                GenEntity_EntityItem_Tag(5, 2) = "@Id"
                PKCountWk = PKCountWk + 1
            End If

            ' The first six uppercased characters of the type cell decide the Java type. BIGINT
            ' maps to Long with length 20, any type starting with DATE maps to Date with no
            ' length, and everything else maps to String with a length from 属性の桁数算出.
            If Trim(Left(UCase(Cells(FldRow, cont属性列)), 6)) = "BIGINT" Then
                GenEntity_EntityItem_Tag(6, 1) = "■{length}■"
                GenEntity_EntityItem_Tag(6, 2) = "length = 20,"
                GenEntity_EntityItem_Tag(7, 1) = "■{DataType}■"
                GenEntity_EntityItem_Tag(7, 2) = "Long"
            ElseIf Trim(UCase(Left(Cells(FldRow, cont属性列), 4))) = "DATE" Then
                GenEntity_EntityItem_Tag(6, 1) = "■{length}■"
                GenEntity_EntityItem_Tag(6, 2) = ""
                GenEntity_EntityItem_Tag(7, 1) = "■{DataType}■"
                GenEntity_EntityItem_Tag(7, 2) = "Date"
            Else
                GenEntity_EntityItem_Tag(6, 1) = "■{length}■"
                GenEntity_EntityItem_Tag(6, 2) = "length = " & 属性の桁数算出(FldRow) & ","
                GenEntity_EntityItem_Tag(7, 1) = "■{DataType}■"
                GenEntity_EntityItem_Tag(7, 2) = "String"
            End If

            GenEntity_EntityItem_Tag(8, 1) = "■{nullable}■"

            ' A non-blank cell in the not-null column gives nullable = false. A blank cell gives
            ' nullable = true.
            If Trim(Cells(FldRow, contNULL不可列)) <> "" Then
                GenEntity_EntityItem_Tag(8, 2) = "nullable = false"
            Else
                GenEntity_EntityItem_Tag(8, 2) = "nullable = true"
            End If

            ' A row whose Japanese name is exactly 登録日時 supplies the field for the insert-date
            ' piece. If several rows match, the last one wins because the piece is rebuilt each
            ' time.
            If Trim(Cells(FldRow, cont項目名日本語列)) = "登録日時" Then
                GenEntity_Base_TagRep = New Object(100, 2) {}
                GenEntity_Base_TagRep(1, 1) = "■{Insdt}■"
                GenEntity_Base_TagRep(1, 2) = キャメル変換(Cells(FldRow, cont項目名ID列), True)
                PreSetInsDateWK = hinagataグループ名指定のhinagata変換(hinagataEntity, "01_01_02_PreSetInsDate部品.txt", GenEntity_Base_TagRep)
            End If

            ' The same rule applies to 更新日時 and the update-date piece, which also decides below
            ' whether an onPreUpdate block is produced.
            If Trim(Cells(FldRow, cont項目名日本語列)) = "更新日時" Then
                GenEntity_Base_TagRep = New Object(100, 2) {}
                GenEntity_Base_TagRep(1, 1) = "■{Updt}■"
                GenEntity_Base_TagRep(1, 2) = キャメル変換(Cells(FldRow, cont項目名ID列), True)
                PreSetUpdDateWK = hinagataグループ名指定のhinagata変換(hinagataEntity, "01_01_01_PreSetUpdDate部品.txt", GenEntity_Base_TagRep)
            End If

            ' Every row adds one field block followed by a line break, in sheet order.
            A01_03_EntityItmsWK = A01_03_EntityItmsWK & hinagataグループ名指定のhinagata変換(hinagataEntity, "01_03_EntityItm部品.txt", GenEntity_EntityItem_Tag) & vbCrLf

            If Trim(Cells(FldRow, contPK列)) <> "" Then
                ' Key rows also add a block to the key class text and their False-variant name to
                ' the argument list, each followed by ", ".
                A01_01_TblPKEntityItmsWK = A01_01_TblPKEntityItmsWK & hinagataグループ名指定のhinagata変換(hinagataEntityKey, "01_01_TblPKEntityItm部品.txt", GenEntity_EntityItem_Tag) & vbCrLf & vbCrLf
                keyItmArgsWk = keyItmArgsWk & キャメル変換(Cells(FldRow, cont項目名ID列), False) & ", "

                ' PKCountWk was just incremented, so it equals 1 only on the first key row. The
                ' type and name of that first key feed the single-key getId template.
                If PKCountWk = 1 Then
                    PK_zokusei = GenEntity_EntityItem_Tag(7, 2)
                    PK_Item_name = キャメル変換(Cells(FldRow, cont項目名ID列), False)
                End If
            End If

            If Cells(FldRow, contコード値指定列) <> "" Then

                ' Only a code value with exactly one dot is used. For example, "X.Y" splits into
                ' ("X", "Y"), UBound is 1, and "Y" becomes the element code. Values with no dot or
                ' with two dots add no getter.
                Split_ELEMENTS_CODE = Split(Cells(FldRow, contコード値指定列), ".")

                If UBound(Split_ELEMENTS_CODE) = 1 Then
                    GenEntity_EntityItem_Tag(9, 1) = "■{ELEMENTS_CODE}■"
                    GenEntity_EntityItem_Tag(9, 2) = Split_ELEMENTS_CODE(1)
                    A01_04_getEleNamesWK = A01_04_getEleNamesWK & hinagataグループ名指定のhinagata変換(hinagataEntity, "01_04_getEleName部品.txt", GenEntity_EntityItem_Tag) & vbCrLf & vbCrLf
                End If

            End If

            FldRow = FldRow + 1

        End While

        ' Removes the trailing ", " left by the loop, so "a, b, " becomes "a, b" for the composite
        ' getId template.
        If keyItmArgsWk <> "" Then
            keyItmArgsWk = Left(keyItmArgsWk, Len(keyItmArgsWk) - Len(", "))
        End If

        GenEntity_Base_TagRep = New Object(100, 2) {}

        ' Exactly one key column takes the single-key getId template. Any other count, zero
        ' included, takes the composite template with the table names and the key argument list.
        If PKCountWk = 1 Then
            GenEntity_Base_TagRep(1, 1) = "■{PK_zokusei}■"
            GenEntity_Base_TagRep(1, 2) = PK_zokusei
            GenEntity_Base_TagRep(2, 1) = "■{PK_item_name}■"
            GenEntity_Base_TagRep(2, 2) = PK_Item_name
            A01_06_getIdWk = hinagataグループ名指定のhinagata変換(hinagataEntity, "01_06_01_getId部品.txt", GenEntity_Base_TagRep) & vbCrLf
        Else
            GenEntity_Base_TagRep(1, 1) = "■{Prg_name}■"
            GenEntity_Base_TagRep(1, 2) = キャメル変換(Cells(cont当テーブルID行, cont当テーブルID列), True)
            GenEntity_Base_TagRep(2, 1) = "■{prg_name}■"
            GenEntity_Base_TagRep(2, 2) = キャメル変換(Cells(cont当テーブルID行, cont当テーブルID列), False)
            GenEntity_Base_TagRep(3, 1) = "■{keyItmArgs}■"
            GenEntity_Base_TagRep(3, 2) = keyItmArgsWk
            A01_06_getIdWk = hinagataグループ名指定のhinagata変換(hinagataEntity, "01_06_02_getId部品.txt", GenEntity_Base_TagRep) & vbCrLf
        End If

        ' The hook pieces are added as tags 10 and 11 of the item tag array. The hook templates
        ' therefore receive them alongside whatever item tags the last row left behind.
        GenEntity_EntityItem_Tag(10, 1) = "■{01_01_PreSetInsDate}■"
        GenEntity_EntityItem_Tag(10, 2) = PreSetInsDateWK
        GenEntity_EntityItem_Tag(11, 1) = "■{01_01_PreSetUpdDate}■"
        GenEntity_EntityItem_Tag(11, 2) = PreSetUpdDateWK

        ' onPrePersist is produced when either date piece exists. onPreUpdate is produced only
        ' when the update-date piece exists. Otherwise both outputs stay empty.
        If PreSetUpdDateWK <> "" Or PreSetInsDateWK <> "" Then
            A01_01_onPrePersistWK = hinagataグループ名指定のhinagata変換(hinagataEntity, "01_01_00_onPrePersist部品.txt", GenEntity_EntityItem_Tag) & vbCrLf

            If PreSetUpdDateWK <> "" Then
                A01_02_onPreUpdateWK = hinagataグループ名指定のhinagata変換(hinagataEntity, "01_02_onPreUpdate部品.txt", GenEntity_EntityItem_Tag) & vbCrLf
            End If
        End If

    End Sub

    ''' <summary>
    ''' Builds the classification object blocks for each entry in テーブル内DbElement達マップ. It sets
    ''' ManyToOneFoundFlg when one of the referenced classification tables equals this table's join
    ''' parent.
    ''' </summary>
    Private Sub LrgmidsmlElements関連作成ForTbl(ByRef A01_05_ObjsWK As Object, ByRef ManyToOneFoundFlg As Object)

        Dim GenEntity_Base_TagRep = New Object(100, 2) {}
        Dim 分類WK As Object
        Dim ObjLrgWK As Object
        Dim ObjMidWK As Object
        Dim ObjSmlWK As Object

        Dim Join_Child As Boolean = False
        Dim テーブル内DbElement達 As Scripting.Dictionary
        Dim join_Table As Scripting.Dictionary
        Dim DbElement達 As Scripting.Dictionary

        ' Join maps are keyed by the lowercased table ID, so the lookup lowercases the sheet value
        ' the same way.
        Join_Child = Join子テーブル達マップ.Exists(LCase(Cells(cont当テーブルID行, cont当テーブルID列)))
        join_Table = Nothing

        If Join_Child = True Then
            join_Table = Join子テーブル達マップ(LCase(Cells(cont当テーブルID行, cont当テーブルID列)))
        End If

        A01_05_ObjsWK = ""

        ' Each key selects both this table's entry and the matching entry in DbElement達マップ. Column
        ' names come from the per-table entry, and table and item columns come from the shared
        ' one.
        For Each Level_Name_Lrg In テーブル内DbElement達マップ

            テーブル内DbElement達 = テーブル内DbElement達マップ(Level_Name_Lrg)

            GenEntity_Base_TagRep = New Object(100, 2) {}
            GenEntity_Base_TagRep(1, 1) = "■{prg_name}■"
            GenEntity_Base_TagRep(1, 2) = キャメル変換(Cells(cont当テーブルID行, cont当テーブルID列), False)
            GenEntity_Base_TagRep(2, 1) = "■{Prg_name}■"
            GenEntity_Base_TagRep(2, 2) = キャメル変換(Cells(cont当テーブルID行, cont当テーブルID列), True)

            DbElement達 = DbElement達マップ(Level_Name_Lrg)

            分類WK = テーブル内DbElement達("分類WK")

            ' The levels nest. 大分類 emits only the large block, 中分類 emits the large and middle
            ' blocks, and 小分類 emits all three. Tag rows accumulate inside one pass, so the middle
            ' and small templates also receive the large-level tags.
            If 分類WK = "大分類" Or 分類WK = "中分類" Or 分類WK = "小分類" Then

                GenEntity_Base_TagRep(3, 1) = "■{lrgKeyIdCol}■"
                GenEntity_Base_TagRep(3, 2) = テーブル内DbElement達("■{lrgKeyIdCol}■")
                GenEntity_Base_TagRep(4, 1) = "■{LrgTbl}■"
                GenEntity_Base_TagRep(4, 2) = DbElement達("■{LrgTbl}■")
                GenEntity_Base_TagRep(5, 1) = "■{lrgKeyId}■"
                GenEntity_Base_TagRep(5, 2) = テーブル内DbElement達("■{lrgKeyId}■")
                GenEntity_Base_TagRep(6, 1) = "■{lrgItemCol}■"
                GenEntity_Base_TagRep(6, 2) = DbElement達("■{lrgItemCol}■")
                ObjLrgWK = hinagataグループ名指定のhinagata変換(hinagataEntity, "01_05_01_ObjLrg部品.txt", GenEntity_Base_TagRep) & vbCrLf & vbCrLf
                A01_05_ObjsWK = A01_05_ObjsWK & ObjLrgWK

                If Join_Child = True And ManyToOneFoundFlg = False Then

                    ' The parent table name is converted with the True variant before comparing,
                    ' to match the form stored in the element map.
                    If DbElement達("■{LrgTbl}■") = キャメル変換(join_Table("親テーブル"), True) Then
                        ManyToOneFoundFlg = True
                    End If
                End If

            End If

            ' Tags 7 to 10 are added on top of tags 3 to 6 from the large level, which still hold
            ' this entry's values.
            If 分類WK = "中分類" Or 分類WK = "小分類" Then

                GenEntity_Base_TagRep(7, 1) = "■{midKeyIdCol}■"
                GenEntity_Base_TagRep(7, 2) = テーブル内DbElement達("■{midKeyIdCol}■")
                GenEntity_Base_TagRep(8, 1) = "■{MidTbl}■"
                GenEntity_Base_TagRep(8, 2) = DbElement達("■{MidTbl}■")
                GenEntity_Base_TagRep(9, 1) = "■{midKeyId}■"
                GenEntity_Base_TagRep(9, 2) = テーブル内DbElement達("■{midKeyId}■")
                GenEntity_Base_TagRep(10, 1) = "■{midItemCol}■"
                GenEntity_Base_TagRep(10, 2) = DbElement達("■{midItemCol}■")
                ObjMidWK = hinagataグループ名指定のhinagata変換(hinagataEntity, "01_05_02_ObjLrgMid部品.txt", GenEntity_Base_TagRep) & vbCrLf & vbCrLf
                A01_05_ObjsWK = A01_05_ObjsWK & ObjMidWK

                If Join_Child = True And ManyToOneFoundFlg = False Then

                    If DbElement達("■{MidTbl}■") = キャメル変換(join_Table("親テーブル"), True) Then
                        ManyToOneFoundFlg = True
                    End If
                End If

            End If

            ' Tags 11 to 14 complete the set for the small level, whose template receives all 14
            ' tags.
            If 分類WK = "小分類" Then

                GenEntity_Base_TagRep(11, 1) = "■{smlKeyIdCol}■"
                GenEntity_Base_TagRep(11, 2) = テーブル内DbElement達("■{smlKeyIdCol}■")
                GenEntity_Base_TagRep(12, 1) = "■{SmlTbl}■"
                GenEntity_Base_TagRep(12, 2) = DbElement達("■{SmlTbl}■")
                GenEntity_Base_TagRep(13, 1) = "■{smlKeyId}■"
                GenEntity_Base_TagRep(13, 2) = テーブル内DbElement達("■{smlKeyId}■")
                GenEntity_Base_TagRep(14, 1) = "■{smlItemCol}■"
                GenEntity_Base_TagRep(14, 2) = DbElement達("■{smlItemCol}■")
                ObjSmlWK = hinagataグループ名指定のhinagata変換(hinagataEntity, "01_05_03_ObjLrgMidSml部品.txt", GenEntity_Base_TagRep) & vbCrLf & vbCrLf
                A01_05_ObjsWK = A01_05_ObjsWK & ObjSmlWK

                If Join_Child = True And ManyToOneFoundFlg = False Then

                    If DbElement達("■{SmlTbl}■") = キャメル変換(join_Table("親テーブル"), True) Then
                        ManyToOneFoundFlg = True
                    End If
                End If
            End If

        Next Level_Name_Lrg

        ' Each block ends with two line breaks. This removes one pair from the end, leaving a
        ' single line break after the last block.
        If A01_05_ObjsWK <> "" Then
            A01_05_ObjsWK = Left(A01_05_ObjsWK, Len(A01_05_ObjsWK) - Len(vbCrLf))
        End If

    End Sub

    ''' <summary>
    ''' Produces the OneToMany text only when this table is a key in the parent join map. The mapped
    ''' child table and the comma-separated key lists of both sides supply the join columns.
    ''' </summary>
    Private Sub OneToMany関連作成ForTbl(ByRef A01_07_OneToManyWK As Object)

        Dim GenEntity_Base_TagRep = New Object(100, 2) {}
        Dim splitPK1K As Object
        Dim splitPK1E As Object
        Dim i As Object
        Dim JoinColTagRep As Object
        Dim JoinColumnsWK As Object
        Dim JoinColumnWK As Object
        Dim join_Table As Scripting.Dictionary

        If Join親テーブル達マップ.Exists(LCase(Cells(cont当テーブルID行, cont当テーブルID列))) = True Then

            join_Table = Join親テーブル達マップ(LCase(Cells(cont当テーブルID行, cont当テーブルID列)))
            A01_07_OneToManyWK = ""

            GenEntity_Base_TagRep(1, 1) = "■{Child_Prg_name}■"
            GenEntity_Base_TagRep(1, 2) = キャメル変換(join_Table("子テーブル"), True)
            GenEntity_Base_TagRep(2, 1) = "■{child_Prg_name}■"
            GenEntity_Base_TagRep(2, 2) = キャメル変換(join_Table("子テーブル"), False)

            ' Here join_Name comes from this (parent) table's keys and join_RefName from the
            ' child's keys, paired by position.
            splitPK1K = Split(join_Table("親テーブル主キー"), ",")
            splitPK1E = Split(join_Table("子テーブル主キー"), ",")

            ' More than one comma-separated key means a composite join. For example, "a,b" splits
            ' into two entries, giving one column piece per index and the multi-key template.
            If UBound(splitPK1K) > 0 Then

                JoinColumnWK = ""

                For i = 0 To UBound(splitPK1K)
                    JoinColTagRep = New Object(100, 2) {}
                    JoinColTagRep(1, 1) = "■{join_Name}■"
                    JoinColTagRep(1, 2) = splitPK1K(i)
                    JoinColTagRep(2, 1) = "■{join_RefName}■"
                    JoinColTagRep(2, 2) = splitPK1E(i)
                    JoinColumnWK = JoinColumnWK & hinagataグループ名指定のhinagata変換(hinagataEntity, "01_07_03_OneToManyColumn部品.txt", JoinColTagRep) & vbCrLf
                Next i

                If JoinColumnWK <> "" Then
                    ' Removes the last three characters: the loop's final vbCrLf plus the one
                    ' character before it. This drops the trailing separator of the last column
                    ' piece.
                    JoinColumnWK = Left(JoinColumnWK, Len(JoinColumnWK) - Len("," & vbCrLf))
                End If

                JoinColTagRep = New Object(100, 2) {}
                JoinColTagRep(1, 1) = "■{JoinColumn}■"
                JoinColTagRep(1, 2) = JoinColumnWK
                ' The joined column pieces are wrapped by the JoinColumns template before being
                ' placed into the OneToMany template.
                JoinColumnsWK = hinagataグループ名指定のhinagata変換(hinagataEntity, "01_09_JoinColumns部品.txt", JoinColTagRep) & vbCrLf
                GenEntity_Base_TagRep(3, 1) = "■{OneToManyJoinColumns}■"
                GenEntity_Base_TagRep(3, 2) = JoinColumnsWK
                A01_07_OneToManyWK = hinagataグループ名指定のhinagata変換(hinagataEntity, "01_07_02_OneToManyMixPK部品.txt", GenEntity_Base_TagRep) & vbCrLf
            Else
                ' A single key uses the one-key template with the join and reference names as
                ' direct tags.
                GenEntity_Base_TagRep(3, 1) = "■{join_Name}■"
                GenEntity_Base_TagRep(3, 2) = splitPK1K(0)
                GenEntity_Base_TagRep(4, 1) = "■{join_RefName}■"
                GenEntity_Base_TagRep(4, 2) = splitPK1E(0)
                A01_07_OneToManyWK = hinagataグループ名指定のhinagata変換(hinagataEntity, "01_07_01_OneToMany1PK部品.txt", GenEntity_Base_TagRep) & vbCrLf
            End If

        End If

    End Sub

    ''' <summary>
    ''' Mirrors the OneToMany builder for the child side, driven by the child join map and using the
    ''' mapped parent table.
    ''' </summary>
    Private Sub ManyToOne関連作成ForTbl(ByRef A01_08_ManyToOneWK As Object)

        Dim GenEntity_Base_TagRep = New Object(100, 2) {}
        Dim splitPK1K As Object
        Dim splitPK1E As Object
        Dim i As Object
        Dim JoinColTagRep As Object
        Dim JoinColumnsWK As Object
        Dim JoinColumnWK As Object
        Dim join_Table As Scripting.Dictionary

        If Join子テーブル達マップ.Exists(LCase(Cells(cont当テーブルID行, cont当テーブルID列))) = True Then

            join_Table = Join子テーブル達マップ(LCase(Cells(cont当テーブルID行, cont当テーブルID列)))
            A01_08_ManyToOneWK = ""

            GenEntity_Base_TagRep(1, 1) = "■{Parent_Prg_name}■"
            GenEntity_Base_TagRep(1, 2) = キャメル変換(join_Table("親テーブル"), True)
            GenEntity_Base_TagRep(2, 1) = "■{parent_Prg_name}■"
            GenEntity_Base_TagRep(2, 2) = キャメル変換(join_Table("親テーブル"), False)

            ' The roles are the reverse of the OneToMany builder. join_Name takes this (child)
            ' table's keys and join_RefName the parent's, so join_Name always comes from the table
            ' being generated.
            splitPK1K = Split(join_Table("子テーブル主キー"), ",")
            splitPK1E = Split(join_Table("親テーブル主キー"), ",")

            ' The same composite test applies here: a single key uses the one-key template, and
            ' more than one uses the column loop.
            If UBound(splitPK1K) > 0 Then

                JoinColumnWK = ""

                For i = 0 To UBound(splitPK1K)
                    JoinColTagRep = New Object(100, 2) {}
                    JoinColTagRep(1, 1) = "■{join_Name}■"
                    JoinColTagRep(1, 2) = splitPK1K(i)
                    JoinColTagRep(2, 1) = "■{join_RefName}■"
                    JoinColTagRep(2, 2) = splitPK1E(i)
                    JoinColumnWK = JoinColumnWK & hinagataグループ名指定のhinagata変換(hinagataEntity, "01_08_03_ManyToOneColumn部品.txt", JoinColTagRep) & vbCrLf
                Next i

                If JoinColumnWK <> "" Then
                    ' Trims the last vbCrLf and the character before it, as in the OneToMany
                    ' builder, so the final column piece has no trailing separator.
                    JoinColumnWK = Left(JoinColumnWK, Len(JoinColumnWK) - Len("," & vbCrLf))
                End If

                JoinColTagRep = New Object(100, 2) {}
                JoinColTagRep(1, 1) = "■{JoinColumn}■"
                JoinColTagRep(1, 2) = JoinColumnWK
                JoinColumnsWK = hinagataグループ名指定のhinagata変換(hinagataEntity, "01_09_JoinColumns部品.txt", JoinColTagRep) & vbCrLf
                GenEntity_Base_TagRep(3, 1) = "■{ManyToOneJoinColumns}■"
                GenEntity_Base_TagRep(3, 2) = JoinColumnsWK
                A01_08_ManyToOneWK = hinagataグループ名指定のhinagata変換(hinagataEntity, "01_08_02_ManyToOneMixPK部品.txt", GenEntity_Base_TagRep) & vbCrLf
            Else
                GenEntity_Base_TagRep(3, 1) = "■{join_Name}■"
                GenEntity_Base_TagRep(3, 2) = splitPK1K(0)
                GenEntity_Base_TagRep(4, 1) = "■{join_RefName}■"
                GenEntity_Base_TagRep(4, 2) = splitPK1E(0)
                ' The single-key ManyToOne text is built from the first key of each side.
                A01_08_ManyToOneWK = hinagataグループ名指定のhinagata変換(hinagataEntity, "01_08_01_ManyToOne1PK部品.txt", GenEntity_Base_TagRep) & vbCrLf
            End If

        End If

    End Sub

End Class
