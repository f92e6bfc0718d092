Imports SpringBootAutoCreate.Module2_Consts
Imports SpringBootAutoCreate.Module4_Utils

Public Class repository作成
    ''' <summary>
    ''' Writes repository\&lt;Prg&gt;Repository.java for the table on the active sheet: the entity's ID
    ''' type, findByPrimaryKey and findAllByOrderBy over the keys in the order of their number in
    ''' column 5, collected as service作成.vb collects them, so both pass the keys in the same order.
    ''' </summary>
    Public Sub TblRepository作成()

        Dim wk = New Object(100, 2) {}
        Dim PkParams = "", PkWheres = "", findAllByOrderBy = "", PK_zokusei = ""
        Dim pkCounts = 0
        Dim i, j

        i = cont項目開始行 ' フォームの項目は、第 10行目から！
        While Cells(i, cont項目名ID列) <> ""
            If Trim(Cells(i, contPK列)) <> "" Then pkCounts = pkCounts + 1
            i = i + 1
        End While

        If pkCounts = 0 Then
            MsgAndFile(Cells(cont当テーブルID行, cont当テーブルID列) & "：主キー（5列目）がないため、Repositoryを作成しません。", sw, MessageBoxIcon.Error)
            Exit Sub
        End If

        For j = 1 To pkCounts
            i = cont項目開始行
            While Cells(i, cont項目名ID列) <> ""
                If Trim(Cells(i, contPK列)) = Trim(Str(j)) Then
                    wk(1, 1) = "■{item_name}■"
                    wk(1, 2) = キャメル変換(Cells(i, cont項目名ID列), False)
                    wk(2, 1) = "■{DataType}■"
                    wk(2, 2) = upload作成.Java型(i)
                    PkParams = IIf(PkParams = "", "", PkParams & ", ") & hinagataグループ名指定のhinagata変換(hinagataRepository, "01_01_PkParam部品.txt", wk)
                    PkWheres = IIf(PkWheres = "", "", PkWheres & " AND ") & hinagataグループ名指定のhinagata変換(hinagataRepository, "01_02_PkWhere部品.txt", wk)
                    ' The same name tail as service作成.vb builds for ■{findAllByOrderBy}■.
                    findAllByOrderBy = findAllByOrderBy & キャメル変換(Cells(i, cont項目名ID列), True) & "Asc"
                    PK_zokusei = wk(2, 2)
                End If
                i = i + 1
            End While
        Next

        wk = New Object(100, 2) {}
        wk(1, 1) = "■{Prg_name}■"
        wk(1, 2) = キャメル変換(Cells(cont当テーブルID行, cont当テーブルID列), True)
        wk(2, 1) = "■{TITLE}■"
        wk(2, 2) = Trim(UCase(Cells(cont当テーブル名行, cont当テーブル名列)))
        ' With more than one key the entity has @IdClass(<Prg>PK.class) (entity作成.vb), its ID type.
        wk(3, 1) = "■{PK_zokusei}■"
        wk(3, 2) = IIf(pkCounts > 1, wk(1, 2) & "PK", PK_zokusei)
        wk(4, 1) = "■{import_PK}■"
        wk(4, 2) = IIf(pkCounts > 1, "import com.mireno.demo.entity.key." & wk(1, 2) & "PK;", "")
        wk(5, 1) = "■{01_01_PkParams}■"
        wk(5, 2) = PkParams
        wk(6, 1) = "■{01_02_PkWheres}■"
        wk(6, 2) = PkWheres
        wk(7, 1) = "■{findAllByOrderBy}■"
        wk(7, 2) = findAllByOrderBy

        フォルダ指定File出力(C_BASE_SRC_DEMO_DIR & "\repository", wk(1, 2) & "Repository.java", hinagataグループ名指定のhinagata変換(hinagataRepository, "01_00_TblRepository.txt", wk))

    End Sub
End Class
