Imports SpringBootAutoCreate.Module2_Consts
Imports SpringBootAutoCreate.Module4_Utils

Public Class DDL文作成Otaasuke
    ''' <summary>
    ''' 一気にPGM作成が作るテーブルシートごとに CREATE TABLE（MariaDB）を作り、C_BASE_SQL_DIR の create_table.sql に書く。
    ''' 列名は項目ID(4列目)の小文字、型は7列目、NOT NULL は6列目、主キーは5列目の順、コメントは項目名。
    ''' </summary>
    Public Sub DDL文作成()
        ' 列達 gathers one column fragment per item row, separated by a comma and line break. DDL文
        ' gathers every table's statement and is written to a single file only after all sheets
        ' are done.
        Dim idx, r, 列達, DDL文
        Dim キー達 As List(Of KeyValuePair(Of Double, String))
        Dim 置換(,) As Object = New Object(100, 2) {}

        DDL文 = ""
        For idx = 1 To UBound(シート配列達)
            If 生成テーブルか(idx) Then
                列達 = ""
                キー達 = New List(Of KeyValuePair(Of Double, String))
                r = cont項目開始行
                ' The column loop ends at the first empty item ID cell, so a blank row ends the
                ' table. 置換 is reallocated for each row so that no value from the previous row is
                ' left in the array.
                Do Until CellsOnIDX(idx, r, cont項目名ID列) = ""
                    置換 = New Object(100, 2) {}
                    置換(1, 1) = "■{item_nameCol}■"
                    置換(1, 2) = LCase(Trim(CellsOnIDX(idx, r, cont項目名ID列)))
                    置換(2, 1) = "■{SqlType}■"
                    置換(2, 2) = UCase(Trim(CellsOnIDX(idx, r, cont属性列)))
                    置換(3, 1) = "■{NotNull}■"
                    置換(3, 2) = IIf(Trim(CellsOnIDX(idx, r, contNULL不可列)) <> "", " NOT NULL", "")
                    置換(4, 1) = "■{ItmJpnName}■"
                    置換(4, 2) = Replace(Trim(CellsOnIDX(idx, r, cont項目名日本語列)), "'", "''")
                    列達 = 列達 & IIf(列達 = "", "", "," & vbCrLf) & hinagataグループ名指定のhinagata変換(hinagataDDL, "01_01_Column部品.txt", 置換)
                    ' Any non-blank PK cell adds the column to the key, and Val of that cell gives
                    ' its position. For example, PK 2 on column a and 1 on column b give `b`, `a`.
                    ' A non-numeric value becomes 0 and sorts first, and OrderBy keeps equal
                    ' values in row order.
                    If Trim(CellsOnIDX(idx, r, contPK列)) <> "" Then
                        キー達.Add(New KeyValuePair(Of Double, String)(Val(CellsOnIDX(idx, r, contPK列)), "`" & 置換(1, 2) & "`"))
                    End If
                    r = r + 1
                Loop
                置換 = New Object(100, 2) {}
                置換(1, 1) = "■{PkCols}■"
                置換(1, 2) = String.Join(", ", キー達.OrderBy(Function(k) k.Key).Select(Function(k) k.Value))
                ' The key clause is appended only when at least one key exists. 置換 is then reused
                ' for the table template, where slot 1 is overwritten and slots 2 to 4 are set.
                If キー達.Count > 0 Then 列達 = 列達 & "," & vbCrLf & hinagataグループ名指定のhinagata変換(hinagataDDL, "01_02_PrimaryKey部品.txt", 置換)
                置換(1, 1) = "■{table_name}■"
                置換(1, 2) = LCase(Trim(CellsOnIDX(idx, cont当テーブルID行, cont当テーブルID列)))
                置換(2, 1) = "■{TITLE}■"
                置換(2, 2) = Replace(Trim(CellsOnIDX(idx, cont当テーブル名行, cont当テーブル名列)), "'", "''")
                置換(3, 1) = "■{DB_TABLE_TYPE}■"
                置換(3, 2) = C_DB_TABLE_TYPE
                置換(4, 1) = "■{01_01_Columns}■"
                置換(4, 2) = 列達
                ' Table and column names are lower-cased. Titles and comments double their single
                ' quotes so they stay valid inside SQL string literals.
                DDL文 = DDL文 & hinagataグループ名指定のhinagata変換(hinagataDDL, "01_00_CreateTable.txt", 置換) & vbCrLf & vbCrLf
            End If
        Next
        フォルダ指定File出力(C_BASE_SQL_DIR, "create_table.sql", DDL文)
    End Sub

    ''' <summary>一気にPGM作成が作るテーブルシートか（Module1 と同じ条件：特別なシートでなく、C3 と C2 がある）。</summary>
    Public Shared Function 生成テーブルか(ByVal idx As Object) As Boolean
        ' VB And does not short-circuit, so both cells are read for every sheet. A sheet counts
        ' only if its name is none of the four fixed sheets and both cells are non-blank after
        ' trimming.
        Return シート名配列達(idx) <> "ReadMe" And シート名配列達(idx) <> "コード一覧表" And シート名配列達(idx) <> "★ひな形★" _
            And シート名配列達(idx) <> "★TOOL用コンスタント★" _
            And Trim(LCase(CellsOnIDX(idx, cont当スキーマ名行, cont当スキーマ名列))) <> "" And Trim(LCase(CellsOnIDX(idx, cont当テーブル名行, cont当テーブル名列))) <> ""
    End Function
End Class
