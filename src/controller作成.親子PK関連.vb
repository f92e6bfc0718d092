' Builds the Java-source snippets that link a parent table's primary keys to a child table's keys
' for a generated join controller. Table names and key lists come from Public_Joinテーブルマップ, go
' through キャメル変換, and are stored as placeholder/value pairs in one parameter array. That array is
' reused for every template fill. The single method returns all results through its ByRef
' arguments, and it resets each one to an empty string first so earlier values from the caller
' never carry over.
Partial Public Class controller作成

    Private Sub 親子PK関連作成ForControll(ByRef A02_48_JoinC_SetPKItemWk As Object, ByRef JoinC_findByPk_Args As Object, ByRef JoinC_PK_Item As Object, ByRef JoinC_PK_Item_Name As Object, ByRef JoinC_findByPk_Args_Join As Object)

        A02_48_JoinC_SetPKItemWk = ""
        JoinC_findByPk_Args = ""
        JoinC_PK_Item = ""
        JoinC_PK_Item_Name = ""
        JoinC_findByPk_Args_Join = ""

        Dim hinagataController_Para As Object
        Dim i As Object

        ''* 変数初期化
        hinagataController_Para = New Object(100, 2) {}

        ''*--パラメータ取得

        hinagataController_Para(1, 1) = "■{Parent_Prg_name}■"
        ' Rows 1 to 4 hold the parent and child table names in both キャメル変換 forms (True and False).
        ' Rows 5 and 6 are rewritten inside the loops, so each template fill sees only the current
        ' key.
        hinagataController_Para(1, 2) = キャメル変換(Public_Joinテーブルマップ("親テーブル"), True)

        hinagataController_Para(2, 1) = "■{parent_Prg_name}■"
        hinagataController_Para(2, 2) = キャメル変換(Public_Joinテーブルマップ("親テーブル"), False)

        hinagataController_Para(3, 1) = "■{Child_Prg_name}■"
        hinagataController_Para(3, 2) = キャメル変換(Public_Joinテーブルマップ("子テーブル"), True)

        hinagataController_Para(4, 1) = "■{child_Prg_name}■"
        hinagataController_Para(4, 2) = キャメル変換(Public_Joinテーブルマップ("子テーブル"), False)

        Dim ChldTblPkStr As Object, ParentTblPkStr As Object, ChldTblAllPkStr As Object, ChldTblAllItmStr As Object

        ChldTblPkStr = Split(Public_Joinテーブルマップ("子テーブル主キー"), ",")
        ParentTblPkStr = Split(Public_Joinテーブルマップ("親テーブル主キー"), ",")
        ChldTblAllPkStr = Split(Public_Joinテーブルマップ("子テーブルALL主キー"), ",")
        ChldTblAllItmStr = Split(Public_Joinテーブルマップ("子テーブルALL項目"), ",")
        Dim ChldTblAllItmNAMEStr As Object
        ChldTblAllItmNAMEStr = Split(Public_Joinテーブルマップ("子テーブルALL項目名"), ",")

        ' Keys are paired by position: the i-th parent key goes with the i-th child key. The child
        ' key list therefore needs at least as many entries as the parent list, or ChldTblPkStr(i)
        ' runs out of range. Each pair adds one SetPKItem fragment followed by vbCrLf.
        For i = 0 To UBound(ParentTblPkStr)

            hinagataController_Para(5, 1) = "■{Child_KeyItm}■"
            hinagataController_Para(5, 2) = キャメル変換(ChldTblPkStr(i), True)

            hinagataController_Para(6, 1) = "■{Parent_keyItm}■"
            hinagataController_Para(6, 2) = キャメル変換(ParentTblPkStr(i), True)

            A02_48_JoinC_SetPKItemWk = A02_48_JoinC_SetPKItemWk & hinagataグループ名指定のhinagata変換(hinagataController, "02_48_JoinC_SetPKItem部品.txt", hinagataController_Para) & vbCrLf

        Next i

        Dim JoinC_PK_Item_tmp

        For i = 0 To UBound(ChldTblAllPkStr)

            hinagataController_Para(5, 1) = "■{Child_KeyItm}■"
            hinagataController_Para(5, 2) = キャメル変換(ChldTblAllPkStr(i), True)

            JoinC_findByPk_Args = JoinC_findByPk_Args & 文字列変換(" ■{child_Prg_name}■Upload.get■{Child_KeyItm}■(),", hinagataController_Para)

            JoinC_findByPk_Args_Join = JoinC_findByPk_Args_Join & 文字列変換(" ■{child_Prg_name}■JoinUpload.get■{Child_KeyItm}■(),", hinagataController_Para)

            ' Both variables are overwritten on every pass, so after the loop they hold only the
            ' last child key. The raw form is kept for the name lookup below.
            JoinC_PK_Item_tmp = ChldTblAllPkStr(i)
            JoinC_PK_Item = キャメル変換(ChldTblAllPkStr(i), False)

        Next i

        ' Each argument piece has the form " x.getY(),", so the joined text starts with a space
        ' and ends with a comma. Left drops the trailing comma and Mid(…, 2) drops the leading
        ' space, so " a.getK1(), a.getK2()," becomes "a.getK1(), a.getK2()".
        If JoinC_findByPk_Args <> "" Then
            JoinC_findByPk_Args = Left(JoinC_findByPk_Args, Len(JoinC_findByPk_Args) - Len(","))
            JoinC_findByPk_Args = Mid(JoinC_findByPk_Args, 2)

            JoinC_findByPk_Args_Join = Left(JoinC_findByPk_Args_Join, Len(JoinC_findByPk_Args_Join) - Len(","))
            JoinC_findByPk_Args_Join = Mid(JoinC_findByPk_Args_Join, 2)

            ' ChldTblAllItmNAMEStr is read at the same index as ChldTblAllItmStr, so the two lists
            ' must line up item for item. If the last key is not found, the name stays empty.
            For i = 0 To UBound(ChldTblAllItmStr)
                If JoinC_PK_Item_tmp = ChldTblAllItmStr(i) Then
                    JoinC_PK_Item_Name = ChldTblAllItmNAMEStr(i)
                    Exit For
                End If
            Next i

        End If

    End Sub


End Class
