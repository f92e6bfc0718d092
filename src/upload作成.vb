Imports SpringBootAutoCreate.Module2_Consts
Imports SpringBootAutoCreate.Module4_Utils

Public Class upload作成
    ''' <summary>
    ''' Writes upload\&lt;Prg&gt;Upload.java for the table on the active sheet, and also
    ''' upload\&lt;Prg&gt;JoinUpload.java when it is a join child: a bean with a field, getter and setter
    ''' per item row, typed as the entity, plus a name getter for an item with a fixed code list.
    ''' </summary>
    Public Sub TblUpload作成()

        Dim wk = New Object(100, 2) {}
        Dim UploadItms = ""
        Dim i = cont項目開始行 ' フォームの項目は、第 10行目から！
        While Cells(i, cont項目名ID列) <> ""
            wk = New Object(100, 2) {}
            wk(1, 1) = "■{item_name}■"
            wk(1, 2) = キャメル変換(Cells(i, cont項目名ID列), False)
            wk(2, 1) = "■{Item_name}■"
            wk(2, 2) = キャメル変換(Cells(i, cont項目名ID列), True)
            wk(3, 1) = "■{ItmJpnName}■"
            wk(3, 2) = Trim(Cells(i, cont項目名日本語列))
            wk(4, 1) = "■{DataType}■"
            wk(4, 2) = Java型(i)
            UploadItms = 先頭以外に改行付加(UploadItms) & hinagataグループ名指定のhinagata変換(hinagataUpload, "01_01_UploadItm部品.txt", wk)
            ' The service checks such an item's value through this getter (02_06_isCheckEle); a
            ' four-part column 9 is a DB element, checked against its table instead.
            If Cells(i, contコード値指定列) <> "" And UBound(Split(Cells(i, contコード値指定列), ".")) <> 3 Then
                wk(5, 1) = "■{ELEMENTS_CODE}■"
                wk(5, 2) = Mid(Cells(i, contコード値指定列), InStr(Cells(i, contコード値指定列), ".") + 1)
                UploadItms = UploadItms & vbCrLf & hinagataグループ名指定のhinagata変換(hinagataUpload, "01_02_UploadEleName部品.txt", wk)
            End If
            i = i + 1
        End While

        wk = New Object(100, 2) {}
        wk(1, 1) = "■{Prg_name}■"
        wk(1, 2) = キャメル変換(Cells(cont当テーブルID行, cont当テーブルID列), True)
        wk(2, 1) = "■{TITLE}■"
        wk(2, 2) = Trim(UCase(Cells(cont当テーブル名行, cont当テーブル名列)))
        wk(3, 1) = "■{01_01_UploadItms}■"
        wk(3, 2) = UploadItms
        wk(4, 1) = "■{Join}■"
        wk(4, 2) = ""
        フォルダ指定File出力(C_BASE_SRC_DEMO_DIR & "\upload", wk(1, 2) & "Upload.java", hinagataグループ名指定のhinagata変換(hinagataUpload, "01_00_TblUpload.txt", wk))

        ' Join map keys are lowercase table names, as in form作成.vb and entity作成.vb.
        If Join子テーブル達マップ.Exists(LCase(Cells(cont当テーブルID行, cont当テーブルID列))) Then
            wk(4, 2) = "Join"
            フォルダ指定File出力(C_BASE_SRC_DEMO_DIR & "\upload", wk(1, 2) & "JoinUpload.java", hinagataグループ名指定のhinagata変換(hinagataUpload, "01_00_TblUpload.txt", wk))
        End If

    End Sub

    ''' <summary>The entity's Java type of an item row: BIGINT… → Long, DATE… → Date, else String.</summary>
    Friend Shared Function Java型(ByVal 行 As Object) As String
        If 属性がBIGINT(行) Then Return "Long"
        If Left(Trim(UCase(Cells(行, cont属性列))), 4) = "DATE" Then Return "Date"
        Return "String"
    End Function
End Class
