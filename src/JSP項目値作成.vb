Imports SpringBootAutoCreate.Module2_Consts
Imports SpringBootAutoCreate.Module4_Utils

''' <summary>
''' One Thymeleaf fragment per item row (of the active sheet) and mode: AV/DV a whole table row with the
''' indent heading cells, SV a search row, タイトルTD/タイトルTD2/タイトルJoinTD a header cell, LV/LRV/LRVjoin/LAVjoin
''' a list cell (with C_ROWSPAN). No trailing line break.
''' </summary>
Public Class JSP項目値作成
    Private Const T4 As String = vbTab & vbTab & vbTab & vbTab

    ''' <summary>
    ''' Besides its arguments, the output depends on the active sheet (read through Cells) and on
    ''' C_JOIN_FORM and C_ROWSPAN. Callers must set those shared values before each call.
    ''' </summary>
    Public Function JSP項目値作成(ByVal 行 As Object, ByVal dummy As Object, ByVal 種類 As String, ByVal 項目配列 As Object) As String
        Dim item = キャメル変換(Cells(行, cont項目名ID列), False)
        Dim 表名 = キャメル変換(Cells(cont当テーブルID行, cont当テーブルID列), False)
        ' 一覧パス addresses the current list element through status.index. When C_JOIN_FORM is empty
        ' the list is <table>FormList. When the child builder has set "Form", it is
        ' <table>JoinCFormList, the same list the child templates test for existKbn and delKbn.
        Dim 一覧パス = 表名 & If(C_JOIN_FORM <> "", "JoinC" & C_JOIN_FORM, "Form") & "List[__${status.index}__]."
        Select Case 種類
            Case "タイトルTD", "タイトルTD2", "タイトルJoinTD"
                ' The three title modes give the same <th>, except that only タイトルTD2 appends the
                ' required mark.
                Return T4 & "<th" & C_ROWSPAN & ">" & 項目名日本語取得(行) & If(種類 = "タイトルTD2", 必須印(行), "") & "</th>"
            Case "LV"
                Return T4 & "<td" & C_ROWSPAN & ">" & 表示(行, 表名 & "." & item) & "</td>"
            Case "LRV", "LRVjoin"
                Return T4 & "<td" & C_ROWSPAN & ">" & 入力(行, 一覧パス & item, 項目配列) & "</td>"
            Case "LAVjoin"
                Return T4 & "<td" & C_ROWSPAN & ">" & 読取専用(行, 一覧パス & item) & "</td>"
            Case "DV"
                ' DV and AV close their own <td> and <tr>. The opening <tr>, the heading cells and
                ' the opening <td> come from 見出し行.
                Return 見出し行(行, "") & 表示(行, 表名 & "." & item) & "</td>" & vbCrLf & vbTab & vbTab & "</tr>"
            Case "AV"
                Dim 値 = 入力(行, item, 項目配列)
                ' A sequence item shows C_SEQ_GET_TIMING when mode is 'ins', and otherwise a
                ' read-only value with a hidden field. Any other key item shows its normal input
                ' only when mode is 'ins', and otherwise a read-only value with a hidden field.
                If 分類取得(行) = "シーケンス" Then
                    値 = "<th:block th:if=""${mode == 'ins'}"">" & C_SEQ_GET_TIMING & "</th:block><th:block th:unless=""${mode == 'ins'}"">" & 読取専用(行, item) & "</th:block>"
                ElseIf Cells(行, contPK列) <> "" Then
                    値 = "<th:block th:if=""${mode == 'ins'}"">" & 値 & "</th:block><th:block th:unless=""${mode == 'ins'}"">" & 読取専用(行, item) & "</th:block>"
                End If
                Return 見出し行(行, 必須印(行)) & 値 & "</td>" & vbCrLf & vbTab & vbTab & "</tr>"
            Case "SV"
                Return vbTab & vbTab & "<tr>" & vbCrLf & vbTab & vbTab & vbTab & "<th>" & 項目名日本語取得(行) & "</th>" & vbCrLf & vbTab & vbTab & vbTab & "<td>" & 検索(行, item) & "</td>" & vbCrLf & vbTab & vbTab & "</tr>"
        End Select
        ' An unrecognised mode yields an empty string.
        Return ""
    End Function

    Public Function 項目値取得(ByVal 行 As Object, ByVal dummy As Object, ByVal 種類 As String, ByVal 項目配列 As Object) As String
        Return JSP項目値作成(行, dummy, 種類, 項目配列)
    End Function

    ''' <summary>The category of column 10 (★TOOL用コンスタント★ rows 3-37, column 1 → 8); timestamps and sequences by themselves.</summary>
    Public Function 分類取得(ByVal 行 As Object) As String
        ' Timestamps are detected from the check cell or from the names 登録日時 and 更新日時. Sequences
        ' are detected from the first five characters of the check cell, so "シーケンス01" also counts.
        If Cells(行, cont項目チェック内容列) = "タイムスタンプ" Or Cells(行, cont項目名日本語列) = "登録日時" Or Cells(行, cont項目名日本語列) = "更新日時" Then Return "タイムスタンプ"
        If Left(Cells(行, cont項目チェック内容列), 5) = "シーケンス" Then Return "シーケンス"
        ' Otherwise the check content is looked up in the constant rows, and column 8 of the first
        ' matching row is returned. An empty check cell, or no match, gives an empty category.
        For i = const項目チェック内容と必要パラメータ開始行 To const項目チェック内容と必要パラメータ終了行
            If Cells(行, cont項目チェック内容列) <> "" And Cells(行, cont項目チェック内容列) = CellsForコンスタント(i, const項目チェック内容と必要パラメータ開始列) Then Return CellsForコンスタント(i, 8)
        Next
        Return ""
    End Function

    ' AV/DV: <tr>, the C_TDインデントデータ heading cells, and the opening <td>.
    Private Function 見出し行(ByVal 行 As Object, ByVal 印 As String) As String
        Dim s = vbTab & vbTab & "<tr>" & vbCrLf
        Dim 深さ = 1
        ' A non-numeric indent leaves the depth at 1.
        If IsNumeric(項目名インデント取得(行)) Then 深さ = CInt(項目名インデント取得(行))
        Dim 名 = 項目名日本語取得(行)
        ' Indent data is used only when the row lies within C_TDインデントデータ and its column 5 is set.
        ' Columns 1 and 3 then give up to two group headings, with rowspans from columns 2 and 4,
        ' and column 5 replaces the item name. Otherwise the depth goes back to 1.
        If 行 <= UBound(C_TDインデントデータ, 1) AndAlso C_TDインデントデータ(行, 5) <> "" Then
            If C_TDインデントデータ(行, 1) <> "" Then s = s & vbTab & vbTab & vbTab & "<th" & 範囲("rowspan", C_TDインデントデータ(行, 2)) & ">" & C_TDインデントデータ(行, 1) & "</th>" & vbCrLf
            If C_TDインデントデータ(行, 3) <> "" Then s = s & vbTab & vbTab & vbTab & "<th" & 範囲("rowspan", C_TDインデントデータ(行, 4)) & ">" & C_TDインデントデータ(行, 3) & "</th>" & vbCrLf
            名 = C_TDインデントデータ(行, 5)
        Else
            深さ = 1
        End If
        ' The item heading spans the remaining indent columns. With C_maxIndent 3 and depth 2,
        ' colspan is 3 - 2 + 1 = 2. At depth 3 it is 1, and 範囲 leaves the attribute out.
        Return s & vbTab & vbTab & vbTab & "<th" & 範囲("colspan", C_maxIndent - 深さ + 1) & ">" & 名 & 印 & "</th>" & vbCrLf & vbTab & vbTab & vbTab & "<td>"
    End Function

    Private Function 範囲(ByVal 属性 As String, ByVal n As Object) As String
        ' Val makes n numeric, so "", "1", 0 or text produce no attribute, while "2" produces
        ' rowspan="2".
        If Val(n) > 1 Then Return " " & 属性 & "=""" & n & """"
        Return ""
    End Function

    Private Function 必須印(ByVal 行 As Object) As String
        Dim 分類 = 分類取得(行)
        If Cells(行, cont必須列) = "" Or 分類 = "シーケンス" Or 分類 = "タイムスタンプ" Or 分類 = "自動作成パスワード" Then Return ""
        Return "<span class=""error"">" & C_HISSU_HYOUJI & "</span>"
    End Function

    ' The option map of a code column: fixed ELEMENTS code (2 parts) or the DB element list (4 parts).
    Private Function 選択肢(ByVal 行 As Object) As String
        ' If(...) turns a Nothing cell into "" before Split, so the result always has at least one
        ' part. Two parts use the fixed Elements list named by the second part, and four parts use
        ' <item>EleList. Any other count gives an empty expression.
        Dim parts = Split(If(Cells(行, contコード値指定列), ""), ".")
        If UBound(parts) = 1 Then Return "${T(com.mireno.demo.Elements).getList('" & parts(1) & "')}"
        If UBound(parts) = 3 Then Return "${" & キャメル変換(Cells(行, cont項目名ID列), False) & "EleList}"
        Return ""
    End Function

    ' Display of a value: ref is the SpEL path of the value (mItem.itemName, #object.itemName, ...).
    Private Function 表示(ByVal 行 As Object, ByVal ref As String) As String
        Dim 分類 = 分類取得(行)
        Dim parts = Split(If(Cells(行, contコード値指定列), ""), ".")
        Dim 式 = ref
        If 分類 = "画像01" Or 分類 = "ファイル" Then
            ' obj is ref up to and including its last dot, so #object.photo gives #object. With
            ' key items a and b, dir becomes #object.a + 'separator' + #object.b.
            Dim obj = Left(ref, InStrRev(ref, "."))
            Dim dir = ""
            For Each k In キー項目名達()
                dir = dir & If(dir = "", "", " + '" & C_IMAGE_OR_FILE_PK_DIR_SEPARATER & "' + ") & obj & k
            Next
            ' The link is /upload/<table>/{d}/{f}, where Thymeleaf fills d with the key directory
            ' and f with the stored value.
            Dim url = "@{/upload/" & キャメル変換(Cells(cont当テーブルID行, cont当テーブルID列), False) & "/{d}/{f}(d=${" & dir & "},f=${" & ref & "})}"
            If 分類 = "ファイル" Then Return "<a th:href=""" & url & """ th:text=""${" & ref & "}""></a>"
            ' An image renders only when the value is non-empty. A file always renders a link
            ' whose text is the stored value.
            Return "<img th:if=""${!#strings.isEmpty(" & ref & ")}"" th:src=""" & url & """ width=""80"">"
        ElseIf 分類 = "自動作成パスワード" Then
            Return "********"
        ElseIf 分類 = "タイムスタンプ" Then
            式 = "#dates.format(" & ref & ", 'yyyy/MM/dd HH:mm:ss')"
        ElseIf 分類 = "年月日01" Or Left(UCase(Trim(Cells(行, cont属性列))), 4) = "DATE" Then
            式 = "#dates.format(" & ref & ", 'yyyy/MM/dd')"
        ElseIf UBound(parts) = 1 Then
            式 = "T(com.mireno.demo.Elements).getName('" & parts(1) & "', " & ref & ")"
        ElseIf UBound(parts) = 3 And Left(ref, 8) = "#object." Then
            式 = キャメル変換(Cells(行, cont項目名ID列), False) & "EleList[" & ref & "]"
        ElseIf UBound(parts) = 3 Then
            式 = ref & "Obj?." & 名前項目(行)
        End If
        ' Timestamps are checked before dates, so a DATETIME column that is not a timestamp
        ' matches the DATE prefix and shows only the date. For four-part codes, #object. paths are
        ' looked up in <item>EleList, while other paths read the name item through <ref>Obj?.
        Return "<span th:text=""${" & 式 & "}""></span>"
    End Function

    ' The name item (lower camel) of the code table of a DB element column (DbElement達マップ, by level).
    Private Function 名前項目(ByVal 行 As Object) As String
        Dim parts = Split(If(Cells(行, contコード値指定列), ""), ".")
        ' An empty name is returned unless the code has exactly four parts and its fourth part is
        ' a key in DbElement達マップ.
        If UBound(parts) <> 3 OrElse Not DbElement達マップ.Exists(parts(3)) Then Return ""
        ' Any third part other than 大分類 or 中分類 is treated as 小分類.
        Dim 段 = If(parts(2) = "大分類", "lrg", If(parts(2) = "中分類", "mid", "sml"))
        Return DbElement達マップ(parts(3))("■{" & 段 & "Name}■")
    End Function

    ' A value shown and posted unchanged (keys of stored rows, sequences).
    Private Function 読取専用(ByVal 行 As Object, ByVal パス As String) As String
        ' The value is shown as text and also posted back through a hidden field bound to the same
        ' path.
        Return 表示(行, "#object." & パス) & "<input type=""hidden"" th:field=""*{" & パス & "}"">"
    End Function

    ' An input control bound to *{パス} by category.
    Private Function 入力(ByVal 行 As Object, ByVal パス As String, ByVal 項目配列 As Object) As String
        Dim 分類 = 分類取得(行)
        Dim f = "*{" & パス & "}"
        Dim 桁 = 属性の桁数算出(行)
        Dim 親 = ""
        ' When 項目配列 has the key "親" & row, the parent item is written as th:data-parent. It uses
        ' the same object prefix as the field, such as the list element.
        If 項目配列 IsNot Nothing AndAlso 項目配列.Exists("親" & 行) Then 親 = " th:data-parent=""'" & Left(パス, InStrRev(パス, ".")) & 項目配列("親" & 行) & "'"""
        ' maxlength comes from 属性の桁数算出 and is left out for BIGINT columns, which get inputmode
        ' numeric instead.
        Dim 属性 = 親 & If(桁 <> "" And Not 属性がBIGINT(行), " maxlength=""" & 桁 & """", "") & If(属性がBIGINT(行), " inputmode=""numeric""", "")
        Dim s As String
        Select Case 分類
            Case "シーケンス"
                Return 読取専用(行, パス)
            Case "タイムスタンプ"
                Return "自動設定"
            Case "自動作成パスワード"
                Return "自動作成"
            Case "年月日01"
                s = "<input type=""text"" th:field=""" & f & """ placeholder=""yyyy/MM/dd"" maxlength=""10"">"
            Case "検索ラジオボタン・入力プルダウン", "検索チェックボックス・入力プルダウン", "検索プルダウン・入力プルダウン"
                ' Pulldowns begin with an empty option, and only the select carries data-parent.
                ' The radio buttons below get no extra attributes.
                s = "<select th:field=""" & f & """" & 親 & "><option value=""""></option><option th:each=""e : " & 選択肢(行) & """ th:value=""${e.key}"" th:text=""${e.value}""></option></select>"
            Case "検索プルダウン・入力ラジオボタン", "検索ラジオボタン・入力ラジオボタン"
                s = "<label th:each=""e : " & 選択肢(行) & """><input type=""radio"" th:field=""" & f & """ th:value=""${e.key}""><span th:text=""${e.value}""></span></label>"
            Case "検索・入力Ajax"
                ' When the code table's name item is known, the Ajax input also shows it next to
                ' the field, read from the same object prefix.
                s = "<input type=""text"" th:field=""" & f & """" & 属性 & ">" & If(名前項目(行) = "", "", "<span th:text=""*{" & Left(パス, InStrRev(パス, ".")) & 名前項目(行) & "}"" data-name=""" & 名前項目(行) & """></span>")
            Case "ファイル"
                ' File and image inputs bind to <path>File and <path>ImageFile. After them the
                ' current stored value is shown through 表示.
                s = "<input type=""file"" th:field=""*{" & パス & "File}"">" & 表示(行, "#object." & パス)
            Case "画像01"
                s = "<input type=""file"" th:field=""*{" & パス & "ImageFile}"" accept=""image/*"">" & 表示(行, "#object." & パス)
            Case "メールアドレスの書式"
                s = "<input type=""email"" th:field=""" & f & """" & 属性 & ">"
            Case Else
                s = "<input type=""text"" th:field=""" & f & """" & 属性 & ">"
        End Select
        ' Every control that reaches this point ends with a th:errors span for its own field.
        Return s & "<span class=""error"" th:errors=""" & f & """></span>"
    End Function

    ' The search control of a row in <prg>SrchForm: column 15 FromTo gives <item>From/<item>To.
    Private Function 検索(ByVal 行 As Object, ByVal item As String) As String
        Dim 分類 = 分類取得(行)
        ' Dates and timestamps get a yyyy/MM/dd placeholder on their text inputs.
        Dim 日付 = 分類 = "年月日01" Or 分類 = "タイムスタンプ"
        Dim 型 = "<input type=""text""" & If(日付, " placeholder=""yyyy/MM/dd""", "") & " th:field=""*{"
        Select Case True
            ' Select Case True takes the first case that holds, so FromTo beats the category. A
            ' radio-search item with FromTo still gets two text inputs, <item>From and <item>To.
            Case Cells(行, cont検索項目一致条件) = "FromTo"
                Return 型 & item & "From}""> ～ " & 型 & item & "To}"">"
            Case 分類.StartsWith("検索ラジオボタン")
                ' Only radio search adds a 指定なし choice with an empty value. Checkbox and pulldown
                ' searches list the element options without it, although the pulldown starts with
                ' its own empty option.
                Return "<label><input type=""radio"" th:field=""*{" & item & "}"" value="""">指定なし</label><label th:each=""e : " & 選択肢(行) & """><input type=""radio"" th:field=""*{" & item & "}"" th:value=""${e.key}""><span th:text=""${e.value}""></span></label>"
            Case 分類.StartsWith("検索チェックボックス")
                Return "<label th:each=""e : " & 選択肢(行) & """><input type=""checkbox"" th:field=""*{" & item & "}"" th:value=""${e.key}""><span th:text=""${e.value}""></span></label>"
            Case 分類.StartsWith("検索プルダウン")
                Return "<select th:field=""*{" & item & "}""><option value=""""></option><option th:each=""e : " & 選択肢(行) & """ th:value=""${e.key}"" th:text=""${e.value}""></option></select>"
        End Select
        ' Anything else is a single text input. 前方一致 only appends a label after it and adds no
        ' attribute.
        Return 型 & item & "}"">" & If(Cells(行, cont検索項目一致条件) = "前方一致", "（前方一致）", "")
    End Function
End Class
