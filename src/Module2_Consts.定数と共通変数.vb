''' <summary>
''' Holds the shared state of a generator that reads table definitions from spreadsheet sheets and
''' writes SQL, Java and template files. The module has no logic. Its fields are public, so any
''' module in the project reads and writes the same values. The constants fix output folder
''' fragments and the row and column positions of each setting on the sheets. The dictionaries are
''' created when the module is first used and stay shared.
''' </summary>
Module Module2_Consts

    ' ＊＊＊＊＊＊＊＊＊＊＊＊
    ' 初期設定するべきデータ
    ' ＊＊＊＊＊＊＊＊＊＊＊＊

    Public アクティブシートIDX As Integer
    Public TOOL用コンスタントIDX As Integer
    Public コード一覧表IDX As Integer
    Public エクセルファイル名 As String

    ''' <summary>
    ''' All six folder constants share the same leading fragment and differ only in the subfolder
    ''' that follows it.
    ''' </summary>
    Public Const C_BASE_SQL_DIR = "\作成先フォルダ\demo-spring-mireno\sql" '作成先フォルダ直後の 折れマーク\ は前ページのエクセルのA1に確定書き込みなので
    Public Const C_BASE_SRC_DEMO_DIR = "\作成先フォルダ\demo-spring-mireno\src\main\java\com\mireno\demo" '作成先フォルダ直後の 折れマーク\ は前ページのエクセルのA1に確定書き込みなので
    Public Const C_BASE_RESRC_DIR = "\作成先フォルダ\demo-spring-mireno\src\main\resources" '作成先フォルダ直後の 折れマーク\ は前ページのエクセルのA1に確定書き込みなので
    Public Const C_BASE_RESRC_TEMP_DIR = "\作成先フォルダ\demo-spring-mireno\src\main\resources\templates" '作成先フォルダ直後の 折れマーク\ は前ページのエクセルのA1に確定書き込みなので

    Public Const C_BASE_RESRC_TEMP_MAIL_DIR = "\作成先フォルダ\demo-spring-mireno\src\main\resources\templates\mail\members\admin" '作成先フォルダ直後の 折れマーク\ は前ページのエクセルのA1に確定書き込みなので
    Public Const C_BASE_RESRC_TEMP_MEMBRS_DIR = "\作成先フォルダ\demo-spring-mireno\src\main\resources\templates\members\admin" '作成先フォルダ直後の 折れマーク\ は前ページのエクセルのA1に確定書き込みなので
    ''' <summary>
    ''' The doubled quotes are VB escapes, so the stored text is &lt;meta charset="UTF-8"&gt;.
    ''' </summary>
    Public Const C_META_CHARSET = "<meta charset=""UTF-8"">" 'JSPファイルが正しくResponseされるのに必要
    ''' <summary>
    ''' This field and the other untyped Public fields have no As clause, so they are Object and
    ''' take whatever value is assigned to them.
    ''' </summary>
    Public C_BASE_DIR 'ROMなし'通常の時は全部が出力される対象のフォルダ：Main Page!Eg.ts_eigyou_bunsho_order_info_ims_z024は含まれない。
    Public Const C_SEQ_GET_TIMING As String = "後で取得" '印刷しない
    Public Const C_LIST_NUMBER_DISP As String = "№表示" '印刷しない
    Public C_ROOT_DIR
    Public C_MENU_DIR


    Public C_ELEMENTS_IDX
    Public C_URL_SUFFIX
    Public Const C_DB_TABLE_TYPE As String = "InnoDB"

    Public C_TEL_HYOUJI
    Public C_HISSU_HYOUJI
    Public C_CREATE_USER_COMPLETEVIEW_JSP_FLAG 'updateを作成する所 Module7  で、使用 CREATE時はコメントする
    Public C_COPYRIGHT_STR
    Public Const C_PAGENAVI_IMG As String = "IMAGE"
    ''' <summary>
    ''' This is stored as the string "10", not a number, so callers use it as text or convert it.
    ''' </summary>
    Public Const LIST_MAXLINE As String = "10"
    Public Const C_IMAGE_OR_FILE_PK_DIR_SEPARATER As String = "~" ' 　StudentQuestionnaireAnswerPdfFileController　で使用

    Public C_LIST_1Line_ITEM_SU
    Public C_JOIN_DSP_DEFAULT_SIZE
    Public C_JOIN_TABLES
    Public C_idx詳細画面表示項目順配列
    Public C_idxAmend詳細画面表示項目順配列
    Public C_idx検索項目順配列
    Public C_idx検索後表示項目順配列
    Public C_idx検索後Amend表示項目順配列
    Public C_idxRegister表示項目順配列
    Public C_maxIndent As Integer 'Insert等の　前提　の　項目名　以外の　値設定される　項目数　
    Public C_maxj As Integer 'Insert等の　前提　の　項目名　以外の　値設定される　項目数　Detail削除されるからDetail % で1加算
    Public C_AmendMaxIndent As Integer 'Amend等の　前提　の　項目名　以外の　値設定される　項目数　
    Public C_AmendMaxj As Integer 'Amend等の　前提　の　項目名　以外の　値設定される　項目数　Detail削除されるからDetail % で1加算

    Public C_TDインデントデータ
    Public C_DOWNLOADCSVFORFUNCSデータ
    Public C_DOWNLOADCSVFORCASESデータ
    Public C_DUMMY_ITEM_SQL_COUNT
    Public C_必須ディフォルト
    ''' <summary>
    ''' Item rows begin at sheet row 10. The table settings area is read no further than row 400.
    ''' </summary>
    Public Const cont項目開始行 As Integer = 10
    Public Const contテーブル設定MAX行 As Integer = 400

    Public C_CLASS_NAME
    Public C_ROWSPAN
    Public TBL略名Array()
    Public C_JOIN_FORM
    Public C_DBエレメントPGM
    Public C_DBJSエレメントPGM
    ' *** テーブル設定データ群 **
    Public Const cont当テーブルID行 As Integer = 1
    Public Const cont当テーブルID列 As Integer = 3
    Public Const cont当テーブル略名行 As Integer = 1
    Public Const cont当テーブル略名列 As Integer = 5
    Public Const cont当テーブル名行 As Integer = 2
    Public Const cont当テーブル名列 As Integer = 3
    Public Const cont当テーブルDBMS行 As Integer = 3
    Public Const cont当テーブルDBMS列 As Integer = 5
    Public Const cont当スキーマ名行 As Integer = 3
    Public Const cont当スキーマ名列 As Integer = 3

    '項目番号は、項目行からみて、-8　ある
    Public Const cont項目番号列 As Integer = 2 ' Id番号


    Public Const cont項目名日本語列 As Integer = 3
    Public Const cont項目名ID列 As Integer = 4


    ''' <summary>
    ''' Each item row uses consecutive columns from 2 (B) to 16 (P), so inserting a sheet column
    ''' shifts every constant after it.
    ''' </summary>
    Public Const contPK列 As Integer = 5 ' PK
    Public Const contNULL不可列 As Integer = 6
    Public Const cont属性列 As Integer = 7
    Public Const cont項目説明列 As Integer = 8
    Public Const contコード値指定列 As Integer = 9
    Public Const cont項目チェック内容列 As Integer = 10 ' ValidationためのAnotationデータたち
    Public Const cont桁固定指定列 As Integer = 11
    Public Const cont必須列 As Integer = 12
    Public Const cont必須ディフォルト列 As Integer = 13
    ''' <summary>
    ''' This has the same value as cont項目開始行, so the check descriptions start on the first item row.
    ''' </summary>
    Public Const cont項目チェック内容開始行 As Integer = 10 ' 項目入力チェックの説明開始行5行ある
    Public Const cont検索項目順 As Integer = 14
    Public Const cont検索項目一致条件 As Integer = 15
    Public Const cont特殊ロジック_Admin As Integer = 16 '2023/3/18 17　⇒　16 に変更



    ''' <summary>
    ''' Code list columns run from 1 to 11, A through K. The data starts at row 7.
    ''' </summary>
    Public Const constコード一覧表No列 As Integer = 1
    Public Const constコード一覧表コードID列 As Integer = 2 ' コードid
    Public Const constコード一覧表コード日本語列 As Integer = 3
    Public Const constコード一覧表コード値列 As Integer = 4
    Public Const constコード一覧表コード意味列 As Integer = 5
    Public Const constコード一覧表コードselectなど列 As Integer = 6
    Public Const constコード一覧表コード大中小分類列 As Integer = 7
    Public Const constコード一覧表コードテーブルID列 As Integer = 8 ' 未使用
    Public Const constコード一覧表コードテーブル略名列 As Integer = 9
    Public Const constコード一覧表コードKEY項目ID列 As Integer = 10
    Public Const constコード一覧表コード分類名の項目ID列 As Integer = 11

    Public Const constコード一覧表開始行 As Integer = 7 '　6行目はエクセルの行⇒取り込み時削除　⇒　IDE5月09日

    ''' <summary>
    ''' The parent/child setting is read from cell L2.
    ''' </summary>
    Public Const const親子設定行 As Integer = 2 '　6行目はエクセルの行⇒取り込み時削除　⇒　IDE5月09日
    Public Const const親子設定列 As Integer = 12 '　6行目はエクセルの行⇒取り込み時削除　⇒　IDE5月09日

    Public Const const_SYSTEM_TITLE_KANJI行 As Integer = 3
    Public Const const_SYSTEM_TITLE_KANJI列 As Integer = 13
    Public C_SYSTEM_TITLE_KANJI

    Public Const const_TEL_HYOUJI行 As Integer = 4
    Public Const const_TEL_HYOUJI列 As Integer = 13

    Public Const const_HISSU_HYOUJI行 As Integer = 5
    Public Const const_HISSU_HYOUJI列 As Integer = 13

    Public Const const_COPYRIGHT_STR行 As Integer = 6
    Public Const const_COPYRIGHT_STR列 As Integer = 13

    Public Const const_LIST_1Line_ITEM_SU行 As Integer = 7
    Public Const const_LIST_1Line_ITEM_SU列 As Integer = 13
    Public Const const_JOIN_DSP_DEFAULT_SIZE行 As Integer = 8
    Public Const const_JOIN_DSP_DEFAULT_SIZE列 As Integer = 13

    ''' <summary>
    ''' The check-content table spans A3:I37, which is 35 rows by 9 columns.
    ''' </summary>
    Public Const const項目チェック内容と必要パラメータ開始行 As Integer = 3 '　31行目はエクセルの行⇒取り込み時削除
    Public Const const項目チェック内容と必要パラメータ開始列 As Integer = 1 '　31行目はエクセルの行⇒取り込み時削除
    Public Const const項目チェック内容と必要パラメータ終了行 As Integer = 37 '　31行目はエクセルの行⇒取り込み時削除
    Public Const const項目チェック内容と必要パラメータ終了列 As Integer = 9 '　31行目はエクセルの行⇒取り込み時削除

    Public Public_PK_シーケンス有無 As String

    ''' <summary>
    ''' Scripting.Dictionary is the COM dictionary from the Windows Scripting Runtime. As New
    ''' creates each instance once, and all modules then share it.
    ''' </summary>
    Public Public_Joinテーブルマップ As New Scripting.Dictionary



    ' *　以下、 共通配列たち *

    Public シート配列達(1) As Array
    Public シート名配列達(1) As String
    Public シートIDXMap As New Scripting.Dictionary
    Public DbElement達マップ As New Scripting.Dictionary
    Public テーブル内DbElement達マップ As New Scripting.Dictionary
    Public テーブル内通常Element項目名達マップ As New Scripting.Dictionary
    Public Join親テーブル達マップ As New Scripting.Dictionary
    Public Join子テーブル達マップ As New Scripting.Dictionary
    Public JoinC_テーブル内DbElement達マップ As New Scripting.Dictionary
    Public JoinC_テーブル内通常Element項目名達マップ As New Scripting.Dictionary
    Public DbElementPackageEntitysMap As New Scripting.Dictionary
    ''' <summary>
    ''' This is one module-level writer, shared by every module that writes output through it.
    ''' </summary>
    Public sw As System.IO.StreamWriter ' アクセスサーバーの対象ファイルを生成・開く

End Module
