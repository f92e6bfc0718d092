Imports NPOI.SS.UserModel
Imports SpringBootAutoCreate.Module2_Consts

''' <summary>
''' Turns an Excel workbook read with NPOI into 1-based in-memory string grids and answers cell
''' reads from them. It also loads text templates from the hinagata folders beside the program and
''' fills their ■{...}■ markers. The filled text is written under the workbook's folder. State is
''' shared through module fields: シート配列達 and アクティブシートIDX drive Cells, the hinagata dictionaries
''' drive template lookups, and C_ROWSPAN and Join親テーブル達マップ shape the view pieces. エクセル読込 and
''' hinagataReadAll must run first; until then cell reads return Nothing and template lookups throw
''' FileNotFoundException.
''' </summary>
Module Module4_Utils

    ' ＊ ひな形グループ（src\hinagata\<グループ>\<ファイル名>.txt） ＊
    Public hinagataController As Scripting.Dictionary
    ''' <summary>
    ''' Each group stays Nothing until hinagataReadAll assigns it; 画面作成 reads only hinagataView.
    ''' </summary>
    Public hinagataForm As Scripting.Dictionary
    Public hinagataService As Scripting.Dictionary
    Public hinagataServiceImpl As Scripting.Dictionary
    Public hinagataEntity As Scripting.Dictionary
    Public hinagataEntityKey As Scripting.Dictionary
    Public hinagataCsv As Scripting.Dictionary
    Public hinagataResources As Scripting.Dictionary
    Public hinagataResourcesMail As Scripting.Dictionary
    Public hinagataResourcesViewParts As Scripting.Dictionary
    Public hinagataRepository As Scripting.Dictionary
    Public hinagataUpload As Scripting.Dictionary
    Public hinagataView As Scripting.Dictionary
    Public hinagataDDL As Scripting.Dictionary
    Public hinagataElements As Scripting.Dictionary

    ''' <summary>
    ''' Keyed by the group dictionary object itself, so a missing-template error can name the folder
    ''' the group came from.
    ''' </summary>
    Private ReadOnly hinagataグループ名達 As New Dictionary(Of Object, String)

    ' メッセージを表示する欄（メイン画面が設定する）
    Public メッセージ欄 As TextBoxBase

    ' ＊ エクセル（ワークブック）読込 ＊

    ''' <summary>
    ''' Loads every sheet of the workbook into シート配列達 / シート名配列達 (1-based, workbook order,
    ''' each sheet a String(,) in Excel coordinates) and sets シートIDXMap, TOOL用コンスタントIDX,
    ''' コード一覧表IDX and エクセルファイル名.
    ''' </summary>
    Public Sub エクセル読込(ByVal ファイル名 As String)
        Dim wb As IWorkbook
        ' FileShare.ReadWrite lets the workbook be read while another process still has it open
        ' for writing.
        Using fs As New FileStream(ファイル名, FileMode.Open, FileAccess.Read, FileShare.ReadWrite)
            wb = WorkbookFactory.Create(fs)
        End Using
        ' The formatter returns each cell's displayed text, and the evaluator makes formula cells
        ' yield their result rather than the formula.
        Dim fmt As New DataFormatter(Globalization.CultureInfo.InvariantCulture)
        Dim ev = wb.GetCreationHelper().CreateFormulaEvaluator()
        ' Index 0 is left unused so sheets are numbered from 1, in workbook order.
        ReDim シート配列達(wb.NumberOfSheets)
        ReDim シート名配列達(wb.NumberOfSheets)
        シートIDXMap = New Scripting.Dictionary
        TOOL用コンスタントIDX = 0
        コード一覧表IDX = 0
        For idx = 1 To wb.NumberOfSheets
            ' NPOI sheet positions are 0-based while idx is 1-based.
            Dim sh = wb.GetSheetAt(idx - 1)
            Dim maxCol = 0
            For r = 0 To sh.LastRowNum
                ' LastCellNum is one past the last 0-based cell, so it equals the column count;
                ' cells in A to C give 3, and 1-based column 3 is C.
                If sh.GetRow(r) IsNot Nothing Then maxCol = Math.Max(maxCol, sh.GetRow(r).LastCellNum)
            Next
            ' Row and column 0 stay empty so cellsArr(r + 1, c + 1) addresses cells the way Excel
            ' does; A1 lands at (1, 1).
            Dim cellsArr(sh.LastRowNum + 1, maxCol) As String
            For r = 0 To sh.LastRowNum
                Dim row = sh.GetRow(r)
                If row Is Nothing Then Continue For
                For c = 0 To row.LastCellNum - 1
                    Dim cell = row.GetCell(c)
                    If cell Is Nothing Then Continue For
                    Dim text = fmt.FormatCellValue(cell, ev)
                    ' Empty cells stay Nothing; VB compares Nothing equal to "", so the callers'
                    ' blank-row checks still stop there.
                    If text <> "" Then cellsArr(r + 1, c + 1) = text
                Next
            Next
            シート配列達(idx) = cellsArr
            シート名配列達(idx) = sh.SheetName
            シートIDXMap.Add(sh.SheetName, idx)
            ' Stays 0 when the sheet is absent, and CellsOnIDX then returns Nothing for every read
            ' on it.
            If sh.SheetName = "★TOOL用コンスタント★" Then TOOL用コンスタントIDX = idx
            If sh.SheetName = "コード一覧表" Then コード一覧表IDX = idx
        Next
        エクセルファイル名 = Path.GetFullPath(ファイル名)
    End Sub

    ''' <summary>The cell's displayed text, Nothing for an empty cell or anything out of range.</summary>
    Public Function CellsOnIDX(ByVal シートIDX As Object, ByVal 行 As Object, ByVal 列 As Object) As String
        If シートIDX Is Nothing OrElse Not IsNumeric(シートIDX) Then Return Nothing
        Dim s = CInt(シートIDX), r = CInt(行), c = CInt(列)
        If s < 1 OrElse s > UBound(シート配列達) OrElse シート配列達(s) Is Nothing Then Return Nothing
        Dim arr As String(,) = シート配列達(s)
        ' Reads past the grid give Nothing rather than an error, which is what ends loops such as
        ' Do While Cells(i, cont項目名ID列) <> "".
        If r < 1 OrElse c < 1 OrElse r > arr.GetUpperBound(0) OrElse c > arr.GetUpperBound(1) Then Return Nothing
        Return arr(r, c)
    End Function

    Public Function Cells(ByVal 行 As Object, ByVal 列 As Object) As String
        ' アクティブシートIDX must be set by the caller before any read.
        Return CellsOnIDX(アクティブシートIDX, 行, 列)
    End Function

    Public Function CellsForコンスタント(ByVal 行 As Object, ByVal 列 As Object) As String
        Return CellsOnIDX(TOOL用コンスタントIDX, 行, 列)
    End Function

    ' ＊ 文字列 ＊

    ''' <summary>"user_name" → "userName" (False) / "UserName" (True).</summary>
    Public Function キャメル変換(ByVal 名前 As Object, ByVal 先頭大文字 As Boolean) As String
        If 名前 Is Nothing OrElse Trim(CStr(名前)) = "" Then Return ""
        Dim result = ""
        ' Empty parts are skipped, so " user__name " gives "UserName" and then "userName" when
        ' 先頭大文字 is False.
        For Each part In Split(Trim(CStr(名前)), "_")
            If part <> "" Then result = result & UCase(Left(part, 1)) & LCase(Mid(part, 2))
        Next
        If Not 先頭大文字 AndAlso result <> "" Then result = LCase(Left(result, 1)) & Mid(result, 2)
        Return result
    End Function

    ''' <summary>Replaces each marker arr(i,1) (i ≥ 1, not empty) by arr(i,2), row by row, case-sensitively.</summary>
    Public Function 文字列変換(ByVal 文字列 As Object, ByVal arr As Object) As String
        Dim result As String = If(文字列 Is Nothing, "", CStr(文字列))
        ' Rows are applied in order, so a later marker can also match text that an earlier
        ' replacement inserted; row 0 is ignored.
        For i = 1 To UBound(arr, 1)
            Dim marker = arr(i, 1)
            If marker Is Nothing OrElse CStr(marker) = "" Then Continue For
            result = result.Replace(CStr(marker), If(arr(i, 2) Is Nothing, "", CStr(arr(i, 2))))
        Next
        Return result
    End Function

    Public Function 先頭以外に改行付加(ByVal 文字列 As Object) As String
        If 文字列 Is Nothing OrElse CStr(文字列) = "" Then Return ""
        ' Only non-empty text gets the CRLF, so an empty piece adds no blank line.
        Return CStr(文字列) & vbCrLf
    End Function

    ''' <summary>Puts n tabs in front of every line.</summary>
    Public Function 左側タブを増やす(ByVal 文字列 As Object, ByVal n As Integer) As String
        If 文字列 Is Nothing OrElse CStr(文字列) = "" Then Return ""
        Dim tabs = New String(vbTab(0), n)
        ' Tabs go after every LF, so CRLF text works too: "a" & vbCrLf & "b" with n = 2 gives two
        ' tabs before a and two before b; a trailing newline leaves trailing tabs.
        Return tabs & CStr(文字列).Replace(vbLf, vbLf & tabs)
    End Function

    ' ＊ ひな形 ＊

    ''' <summary>Loads every template group beside the program (hinagata\&lt;group&gt;\*.txt).</summary>
    Public Sub hinagataReadAll(ByVal 名前 As String)
        ' A group whose folder is missing becomes an empty dictionary, so the failure appears only
        ' when one of its files is requested.
        hinagataController = hinagataグループ読込("Controller")
        hinagataForm = hinagataグループ読込("Form")
        hinagataService = hinagataグループ読込("Service")
        hinagataServiceImpl = hinagataグループ読込("ServiceImpl")
        hinagataEntity = hinagataグループ読込("Entity")
        hinagataEntityKey = hinagataグループ読込("EntityKey")
        hinagataCsv = hinagataグループ読込("Csv")
        hinagataResources = hinagataグループ読込("Resources")
        hinagataResourcesMail = hinagataグループ読込("ResourcesMail")
        hinagataResourcesViewParts = hinagataグループ読込("ResourcesViewParts")
        hinagataRepository = hinagataグループ読込("Repository")
        hinagataUpload = hinagataグループ読込("Upload")
        hinagataView = hinagataグループ読込("View")
        hinagataDDL = hinagataグループ読込("DDL")
        hinagataElements = hinagataグループ読込("Elements")
    End Sub

    Private Function hinagataグループ読込(ByVal グループ As String) As Scripting.Dictionary
        Dim group As New Scripting.Dictionary
        ' Resolved from the program's base directory, not from the workbook's folder.
        Dim folder = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "hinagata", グループ)
        If Directory.Exists(folder) Then
            For Each f In Directory.GetFiles(folder, "*.txt")
                ' The UTF-8 byte order mark is stripped so it cannot end up inside generated
                ' files.
                Dim 内容 = File.ReadAllText(f, Text.Encoding.UTF8).TrimStart(ChrW(&HFEFF))
                ' Keys are the file name with its extension, and Scripting.Dictionary compares
                ' them case-sensitively by default. Trailing CR/LF is cut so a filled marker adds
                ' no extra line break.
                group.Add(Path.GetFileName(f), 内容.TrimEnd(vbCr(0), vbLf(0)))
            Next
        End If
        ' The indexer overwrites, so reading the groups again does not raise.
        hinagataグループ名達(group) = グループ
        Return group
    End Function

    Public Function hinagataグループ名指定のhinagata変換(ByVal グループ As Scripting.Dictionary, ByVal ファイル名 As String, ByVal arr As Object) As String
        If グループ Is Nothing OrElse Not グループ.Exists(ファイル名) Then
            ' "(未読込)" is shown when the group is Nothing or was not made by hinagataグループ読込.
            Dim グループ名 = If(グループ IsNot Nothing AndAlso hinagataグループ名達.ContainsKey(グループ), hinagataグループ名達(グループ), "(未読込)")
            Throw New FileNotFoundException("ひな形がありません：hinagata\" & グループ名 & "\" & ファイル名)
        End If
        Return 文字列変換(グループ(ファイル名), arr)
    End Function

    ' ＊ 出力 ＊

    ''' <summary>The workbook's folder, without a trailing separator.</summary>
    Public Function ActiveWorkbookPathを編集() As String
        Return Path.GetDirectoryName(エクセルファイル名)
    End Function

    Public Sub フォルダ指定File出力(ByVal フォルダ As String, ByVal ファイル名 As String, ByVal 文字列 As Object)
        ' The folder constants begin with "\", so plain concatenation onto the workbook folder
        ' forms the path; backslashes are then turned into the platform separator.
        Dim folder = (ActiveWorkbookPathを編集() & フォルダ).Replace("\"c, Path.DirectorySeparatorChar)
        ' Creates every missing level and does nothing when the folder already exists.
        Directory.CreateDirectory(folder)
        ' Overwrites any existing file and writes UTF-8 without a byte order mark; Nothing is
        ' written as an empty file.
        File.WriteAllText(Path.Combine(folder, ファイル名), If(文字列 Is Nothing, "", CStr(文字列)), New Text.UTF8Encoding(False))
    End Sub

    ''' <summary>Writes the message to the log (when open) and appends it to the main window's message box.</summary>
    Public Sub MsgAndFile(ByVal メッセージ As String, ByVal sw As StreamWriter, ByVal icon As MessageBoxIcon)
        ' Only the Error icon adds the prefix; other icons leave the text as is.
        Dim line = If(icon = MessageBoxIcon.Error, "エラー：", "") & メッセージ
        If sw IsNot Nothing Then sw.WriteLine(line)
        If メッセージ欄 IsNot Nothing Then
            メッセージ欄.AppendText(line.Replace(vbCrLf, vbLf).Replace(vbLf, vbCrLf) & vbCrLf)
        End If
    End Sub

    ' ＊ シートの項目 ＊

    Public Function 項目名日本語取得(ByVal 行 As Object) As String
        Return Trim(Cells(行, cont項目名日本語列))
    End Function

    ''' <summary>The indent (1 to 3) typed in column 1 of the item row; Nothing when blank.</summary>
    Public Function 項目名インデント取得(ByVal 行 As Object) As String
        ' A blank cell gives Nothing, not "".
        If Trim(Cells(行, 1)) = "" Then Return Nothing
        Return Trim(Cells(行, 1))
    End Function

    Public Function 属性BIGINT確認(ByVal 属性 As Object) As Boolean
        If 属性 Is Nothing Then Return False
        ' Only the first six characters are checked after trimming and uppercasing, so "bigint(20)
        ' unsigned" counts.
        Return Left(UCase(Trim(CStr(属性))), 6) = "BIGINT"
    End Function

    Public Function 属性がBIGINT(ByVal 行 As Object) As Boolean
        Return 属性BIGINT確認(Cells(行, cont属性列))
    End Function

    ''' <summary>The first number inside the parentheses of column 7: "VARCHAR(20)" → "20", "DECIMAL(10,2)" → "10".</summary>
    Public Function 属性の桁数算出(ByVal 行 As Object) As String
        ' A missing cell is treated as "", and text without a parenthesised number gives "".
        Dim m = Text.RegularExpressions.Regex.Match(If(Cells(行, cont属性列), ""), "\(\s*(\d+)")
        Return If(m.Success, m.Groups(1).Value, "")
    End Function

    Public Function 画像項目ファイル項目あり() As Boolean
        Dim i = cont項目開始行
        Do While Cells(i, cont項目名ID列) <> ""
            ' Checks the prefix of column 10 on each item row and stops at the first row with a
            ' blank ID.
            If Left(Cells(i, cont項目チェック内容列), 2) = "画像" Or Left(Cells(i, cont項目チェック内容列), 4) = "ファイル" Then Return True
            i = i + 1
        Loop
        Return False
    End Function

    ''' <summary>
    ''' The Java expression of a record's upload folder: the key getters in column-5 order joined
    ''' with + "~" +, on the object that the controller's action (ins_do, upd_do, updList_do, del_do) holds.
    ''' </summary>
    Public Function pkDir作成(ByVal 種類 As String) As String
        ' For ins_do and upd_do the values come from the form object, so table "user_info" gives
        ' "userInfoForm"; other actions use "userInfo".
        Dim obj = キャメル変換(Cells(cont当テーブルID行, cont当テーブルID列), False) & If(種類 = "ins_do" Or 種類 = "upd_do", "Form", "")
        Dim result = ""
        Dim j = 1
        Do
            Dim found = False
            Dim i = cont項目開始行
            Do While Cells(i, cont項目名ID列) <> ""
                ' Str puts a space before positive numbers, and Trim removes it before the
                ' compare. If two rows share an order number, both getters are appended.
                If Trim(Cells(i, contPK列)) = Trim(Str(j)) Then
                    result = If(result = "", "", result & " + """ & C_IMAGE_OR_FILE_PK_DIR_SEPARATER & """ + ") & obj & ".get" & キャメル変換(Cells(i, cont項目名ID列), True) & "()"
                    found = True
                End If
                i = i + 1
            Loop
            ' Stops at the first missing order number. With id marked 1 and seq marked 2 the
            ' result is userInfo.getId() + "~" + userInfo.getSeq().
            If Not found Then Exit Do
            j = j + 1
        Loop
        Return result
    End Function

    ' ＊ 画面（View）用 ＊

    ''' <summary>
    ''' The DB element columns (column 9 in 4 parts: x.y.level.elementKey) among the given rows: "親" &amp; row →
    ''' the item holding the level above (大分類 ← 中分類 ← 小分類) of the same element key, when that row is among them.
    ''' Empty slots are skipped.
    ''' </summary>
    Public Function DBコード項目Array作成(ByVal 項目順配列 As Object, ByVal dummy As Object, ByVal 種類 As String) As Object
        Dim 結果 As New Scripting.Dictionary
        Dim 段 As New Scripting.Dictionary
        ' The first pass records the item for every level, and the second looks up each row's
        ' upper level, so row order does not matter.
        For 回 = 1 To 2
            For Each 行 In 項目順配列
                ' A Nothing slot or a value without exactly four dot-separated parts is skipped.
                ' "a.b.中分類.area" is recorded as "area.中分類", and its parent is looked up as
                ' "area.大分類".
                Dim p = Split(If(If(行 Is Nothing, "", Cells(行, contコード値指定列)), ""), ".")
                If UBound(p) <> 3 Then Continue For
                ' For 大分類 the upper key ends in ".", which is never recorded, so top-level rows
                ' get no entry. The result keys read like "親15".
                Dim 上 = p(3) & "." & If(p(2) = "小分類", "中分類", If(p(2) = "中分類", "大分類", ""))
                If 回 = 1 Then
                    段(p(3) & "." & p(2)) = キャメル変換(Cells(行, cont項目名ID列), False)
                ElseIf 段.Exists(上) Then
                    結果("親" & 行) = 段(上)
                End If
            Next
        Next
        Return 結果
    End Function

    ''' <summary>The key items (lower camel) of the active sheet in column-5 order.</summary>
    Public Function キー項目名達() As IList(Of String)
        Dim 結果 As New SortedList(Of Integer, String)
        Dim i = cont項目開始行
        Do While Cells(i, cont項目名ID列) <> ""
            ' Non-numeric marks are skipped, and on a duplicate order number the later row
            ' overwrites the earlier one.
            If IsNumeric(Cells(i, contPK列)) Then 結果(CInt(Cells(i, contPK列))) = キャメル変換(Cells(i, cont項目名ID列), False)
            i = i + 1
        Loop
        Return 結果.Values
    End Function

    ''' <summary>A template of group View with its markers: 画面作成(file, marker1, value1, marker2, value2, ...).</summary>
    Public Function 画面作成(ByVal ファイル名 As String, ParamArray 対 As Object()) As String
        ' Rows start at 1 because 文字列変換 skips row 0; arguments alternate marker, value.
        Dim dat(対.Length \ 2, 2) As Object
        For i = 0 To 対.Length - 1 Step 2
            dat(i \ 2 + 1, 1) = 対(i)
            dat(i \ 2 + 1, 2) = 対(i + 1)
        Next
        Return hinagataグループ名指定のhinagata変換(hinagataView, ファイル名, dat)
    End Function

    ' The child section of a join parent (its markers are filled by the caller), else "".
    Private Function 子一覧ひな形(ByVal ファイル名 As String) As String
        ' The table ID is lowercased to match the keys stored for join parents.
        If Join親テーブル達マップ.Exists(LCase(Cells(cont当テーブルID行, cont当テーブルID列))) Then Return 画面作成(ファイル名)
        Return ""
    End Function

    ''' <summary>One header cell (content タイトル) with C_ROWSPAN.</summary>
    Public Function hinagata_ListView_タイトルTD(ByVal タイトル As Object, ByVal p2 As Object, ByVal p3 As Object, ByVal p4 As Object) As String
        ' C_ROWSPAN is read as it stands, so the caller sets it first, as 一覧作成 does before each
        ' cell.
        Return 画面作成("ListView_タイトルTD.txt", "■{ROWSPAN}■", C_ROWSPAN, "■{TITLE}■", タイトル)
    End Function

    Public Function hinagata_ListView_タイトルJoinTD(ByVal p1 As Object, ByVal タイトル As Object) As String
        Return hinagata_ListView_タイトルTD(タイトル, "", "", "")
    End Function

    Public Function hinagata_AmendRegister作成(ByVal タイトル As Object, ByVal テーブル名 As Object, ByVal data As Object) As String
        Return 画面作成("AmendRegister.txt", "■{CHILD_LIST}■", 子一覧ひな形("AmendRegister_Child.txt"), "■{TITLE}■", タイトル, "■{PRG_NAME}■", テーブル名, "■{ITEMS}■", data)
    End Function

    Private Function 編集画面作成(ByVal タイトル As Object, ByVal テーブル名 As Object, ByVal 画像項目ファイル項目FLG As Object, ByVal 画面名 As String, ByVal モード As String) As String
        ' A join parent's form is named テーブル名 & "JoinPForm"; every other table uses テーブル名 &
        ' "Form".
        Return 画面作成("Edit.txt", "■{PAGE}■", 画面名, "■{MODE}■", モード, "■{TITLE}■", タイトル, "■{PRG_NAME}■", テーブル名,
                    "■{FORM_NAME}■", テーブル名 & If(Join親テーブル達マップ.Exists(LCase(Cells(cont当テーブルID行, cont当テーブルID列))), "JoinPForm", "Form"),
                    "■{ENCTYPE}■", If(画像項目ファイル項目FLG, " enctype=""multipart/form-data""", ""))
    End Function

    Public Function hinagata_Amend作成(ByVal タイトル As Object, ByVal テーブル名 As Object, ByVal 画像項目ファイル項目FLG As Object) As String
        Return 編集画面作成(タイトル, テーブル名, 画像項目ファイル項目FLG, "修正", "upd")
    End Function

    Public Function hinagata_Register作成(ByVal タイトル As Object, ByVal テーブル名 As Object, ByVal 画像項目ファイル項目FLG As Object) As String
        Return 編集画面作成(タイトル, テーブル名, 画像項目ファイル項目FLG, "登録", "ins")
    End Function

    Public Function hinagata_UpCsv作成(ByVal タイトル As Object, ByVal テーブル名 As Object, ByVal data As Object) As String
        Return 画面作成("UpCsv.txt", "■{TITLE}■", タイトル, "■{PRG_NAME}■", テーブル名, "■{CSV_HEADER}■", data)
    End Function

    ''' <summary>The detail page; 項目一覧 (" + '\'' + ${t.k} + '\','" per key) gives the key values to its script.</summary>
    Public Function hinagata_Detail作成(ByVal タイトル As Object, ByVal テーブル名 As Object, ByVal 項目一覧 As Object, ByVal data As Object) As String
        ' Keys with order numbers 1 and 2, id and seq, give the text 'id', 'seq'.
        Return 画面作成("Detail.txt", "■{CHILD_LIST}■", 子一覧ひな形("Detail_Child.txt"), "■{TITLE}■", タイトル, "■{PRG_NAME}■", テーブル名,
                    "■{KEY_NAMES}■", String.Join(", ", キー項目名達().Select(Function(k) "'" & k & "'")), "■{KEY_ARGS}■", 項目一覧, "■{ITEMS}■", data)
    End Function

End Module
