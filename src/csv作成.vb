' Generates a CSV Java class for the table whose ID sits in the current sheet. TblCsv作成 puts the
' table name into a parameter array and asks 項目関連作成ForTblCsv to build the header and field
' fragments from the item rows. It then fills the 01_00_TblCsv.txt template with them and writes
' the result as a Csv.java file under the output folder. The helper keeps its own parameter array,
' so the two methods share state only through the two ByRef strings.
Imports NPOI.SS.Formula

Public Class csv作成
    Public Sub TblCsv作成()

        Dim A01_01_CsvTitleItmJpnNames As Object, A01_02_CsvItms As Object

        Dim hinagataCsv_Para(,) As Object = New Object(100, 2) {}

        ''* 変数初期化
        hinagataCsv_Para = New Object(100, 2) {}

        ''*--パラメータ取得

        hinagataCsv_Para(1, 1) = "■{prg_name}■"
        hinagataCsv_Para(1, 2) = キャメル変換(Cells(cont当テーブルID行, cont当テーブルID列), False)

        hinagataCsv_Para(2, 1) = "■{Prg_name}■"
        hinagataCsv_Para(2, 2) = キャメル変換(Cells(cont当テーブルID行, cont当テーブルID列), True)

        項目関連作成ForTblCsv(A01_01_CsvTitleItmJpnNames, A01_02_CsvItms)

        hinagataCsv_Para(3, 1) = "■{01_01_CsvTitleItmJpnNames}■"
        hinagataCsv_Para(3, 2) = A01_01_CsvTitleItmJpnNames

        hinagataCsv_Para(4, 1) = "■{01_02_CsvItms}■"
        hinagataCsv_Para(4, 2) = A01_02_CsvItms

        Dim hinagataCsvStr
        hinagataCsvStr = hinagataグループ名指定のhinagata変換(hinagataCsv, "01_00_TblCsv.txt", hinagataCsv_Para)

        フォルダ指定File出力("\作成先フォルダ\demo-spring-mireno\src\main\java\com\mireno\demo\csv", hinagataCsv_Para(2, 2) & "Csv.java", hinagataCsvStr)

    End Sub


    Private Sub 項目関連作成ForTblCsv(ByRef A01_01_CsvTitleItmJpnNamesWK As Object, ByRef A01_02_CsvItmsWK As Object)

        Dim hinagataCsv_Para(,) As Object = New Object(100, 2) {}

        Dim j As Object

        A01_01_CsvTitleItmJpnNamesWK = ""
        A01_02_CsvItmsWK = ""

        j = cont項目開始行
        ' Walks the item rows from cont項目開始行 downward and stops at the first row whose item ID
        ' cell is empty, so a blank row ends the list.
        Do While Cells(j, cont項目名ID列) <> ""

            ' A fresh array for each row keeps the previous row's values, such as its Name
            ' variant, out of this row's templates.
            hinagataCsv_Para = New Object(100, 2) {}

            hinagataCsv_Para(1, 1) = "■{item_name}■"
            hinagataCsv_Para(1, 2) = キャメル変換(Cells(j, cont項目名ID列), False)

            hinagataCsv_Para(2, 1) = "■{ItmJpnName}■"
            hinagataCsv_Para(2, 2) = Trim(Cells(j, cont項目名日本語列))


            ' Maps the attribute column to a Java type by prefix. "bigint(20)" upper-cased starts
            ' with BIGINT and gives Long, and "datetime" starts with DATE and gives Date. Anything
            ' else, such as VARCHAR(10), gives String.
            If Trim(Left(UCase(Cells(j, cont属性列)), 6)) = "BIGINT" Then
                hinagataCsv_Para(3, 1) = "■{DataType}■"
                hinagataCsv_Para(3, 2) = "Long"

            ElseIf Trim(UCase(Left(UCase(Cells(j, cont属性列)), 4))) = "DATE" Then
                hinagataCsv_Para(3, 1) = "■{DataType}■"
                hinagataCsv_Para(3, 2) = "Date"

            Else
                hinagataCsv_Para(3, 1) = "■{DataType}■"
                hinagataCsv_Para(3, 2) = "String"
            End If

            A01_01_CsvTitleItmJpnNamesWK = A01_01_CsvTitleItmJpnNamesWK & hinagataグループ名指定のhinagata変換(hinagataCsv, "01_01_CsvTitleItmJpnName部品.txt", hinagataCsv_Para)

            A01_02_CsvItmsWK = 先頭以外に改行付加(A01_02_CsvItmsWK) & hinagataグループ名指定のhinagata変換(hinagataCsv, "01_02_CsvItm部品.txt", hinagataCsv_Para) & vbCrLf

            ''''itm の後にNameが続く場合
            If Cells(j, contコード値指定列) <> "" Then
                ' A filled code value column adds a second, String-typed column right after the
                ' item, with a "Name" suffix and a "名" header. Each coded item therefore yields
                ' two header entries and two fields.
                hinagataCsv_Para(1, 2) = キャメル変換(Cells(j, cont項目名ID列), False) & "Name"

                hinagataCsv_Para(2, 2) = Trim(Cells(j, cont項目名日本語列)) & "名"

                hinagataCsv_Para(3, 1) = "■{DataType}■"
                hinagataCsv_Para(3, 2) = "String"

                A01_01_CsvTitleItmJpnNamesWK = A01_01_CsvTitleItmJpnNamesWK & hinagataグループ名指定のhinagata変換(hinagataCsv, "01_01_CsvTitleItmJpnName部品.txt", hinagataCsv_Para)

                A01_02_CsvItmsWK = 先頭以外に改行付加(A01_02_CsvItmsWK) & hinagataグループ名指定のhinagata変換(hinagataCsv, "01_02_CsvItm部品.txt", hinagataCsv_Para) & vbCrLf
            End If

            j = j + 1
        Loop


        ' Drops the last character and then the first one of the joined header text. Text of one
        ' character or none is left unchanged.
        If Len(A01_01_CsvTitleItmJpnNamesWK) > 1 Then
            A01_01_CsvTitleItmJpnNamesWK = Left(A01_01_CsvTitleItmJpnNamesWK, Len(A01_01_CsvTitleItmJpnNamesWK) - 1)
            A01_01_CsvTitleItmJpnNamesWK = Mid(A01_01_CsvTitleItmJpnNamesWK, 2)
        End If

    End Sub

End Class
