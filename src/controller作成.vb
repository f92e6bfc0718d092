' Builds the text of one Java controller class from the table definition on the sheet, then writes
' it out as a file. Generated code pieces fill a two-column table, hinagataItems: column 1 holds a
' ■{...}■ marker and column 2 the text that goes with it. That table and a template file name go
' to hinagataグループ名指定のhinagata変換, and the result is saved as <camel-cased table ID>Controller.java.
' The pieces come from two generator calls, LrgmidsmlElements関連作成ForTblController and then
' 項目関連作成ForTblController, made after DbElementPackageEntitysMap is reset. When the table ID is a
' key of Join親テーブル達マップ, both calls are repeated with their flag True, a controllerForJoinC部品作成
' instance runs its own versions against the child sheet, and the sheet index is switched back
' before 親子PK関連作成ForControll runs and the join-parent template is used. Row order matters, because
' sub-templates are converted from the table as it stands when they run.
Option Explicit On

Partial Public Class controller作成
    ''' <summary>
    ''' Table系Controller ※List検索有り
    ''' </summary>
    Public Sub TblController作成()

        ' Holds the converted text from whichever template branch runs below; it is written to
        ' disk only once, after the branch.
        Dim outputText As Object
        ' The bounds are 0..200 by 0..2, but only rows from 1 and columns 1 (marker) and 2 (value)
        ' are filled, so row 0 and column 0 stay empty; the highest row used is 127, which leaves
        ' room for new markers up to 200 without resizing.
        Dim hinagataItems(,) As Object = New Object(200, 2) {} 'ひな形
        ' Scratch marker table in the same layout as hinagataItems; it is used only in the join
        ' branch, to feed 文字列変換.
        Dim arrs(,) As Object = New Object(10, 2) {} '使いまわし

        ' DbElementPackageEntitysMap is dropped and rebuilt as an empty late-bound
        ' Scripting.Dictionary, so the first generator call starts with no keys left over from an
        ' earlier run.
        DbElementPackageEntitysMap = Nothing
        DbElementPackageEntitysMap = CreateObject("Scripting.Dictionary")

        ' The 共通 variables are filled by the plain pass and later passed again to joinChildCont,
        ' so in the join case their contents can change after rows 5 to 30 have already copied
        ' them.
        Dim 共通LrgMidSmlPackageEntitys, 共通AutowiredDbElements, 共通GetDbEleAryFirst, 共通GetDbEleArys, 共通GetDbEleAryFormSet As Object
        Dim 共通checkAndEditLrgmidsmlFor01, 共通checkAndEditLrgmidsmlFor02, 共通int_I, 共通int_I_PLUS, 共通checkAndEditLrgmidsmlFor03, 共通checkAndEditLrgmidsmlForMethod, 共通checkAndEditLrgmidsmlFor00MethodCaller_checkAndEditLrgmidsmlForMethod As Object
        Dim 共通flgsTrue, 共通isCheck, 共通GetDbEleArysk, 共通lgmidsmlObjEmptys, 共通checkAndEditLrgmidsmlFor04, 共通GetDbEleAryFirst1, 共通GetDbEleArys2, 共通GetDbEleAryFormSet3 As Object
        Dim 共通isCheck04_02, 共通GetDbEleArys04_03, 共通checkAndEditLrgmidsmlFor05 As Object
        Dim objNames As Object
        Dim checkPkForInsList, checkPkForIns, checkPkForMethod, checkPkDupliForInsList As Object
        Dim int_I_ListUpdSub, int_I_PLUS_ListUpdSub As Object
        ' Every variable passed here starts as Nothing, and the values copied into hinagataItems
        ' afterwards are whatever this call leaves in them. The closing False is the flag that the
        ' join-parent pass below sets to True.
        Call LrgmidsmlElements関連作成ForTblController(共通LrgMidSmlPackageEntitys, 共通AutowiredDbElements, 共通GetDbEleAryFirst, 共通GetDbEleArys, 共通GetDbEleAryFormSet,
                            共通checkAndEditLrgmidsmlFor01, 共通checkAndEditLrgmidsmlFor02, 共通int_I, 共通int_I_PLUS, 共通checkAndEditLrgmidsmlFor03, 共通checkAndEditLrgmidsmlForMethod, 共通checkAndEditLrgmidsmlFor00MethodCaller_checkAndEditLrgmidsmlForMethod,
                            共通flgsTrue, 共通isCheck, 共通GetDbEleArysk, 共通lgmidsmlObjEmptys, 共通checkAndEditLrgmidsmlFor04, 共通GetDbEleAryFirst1, 共通GetDbEleArys2, 共通GetDbEleAryFormSet3,
                            共通isCheck04_02, 共通GetDbEleArys04_03, 共通checkAndEditLrgmidsmlFor05, objNames,
                            checkPkForInsList, checkPkForIns, checkPkForMethod, checkPkDupliForInsList, int_I_ListUpdSub, int_I_PLUS_ListUpdSub, False)
        'ひな形の中で ■{GROUP_NAME} -> GROUP_NAME //例）companyAdmin
        ReDim hinagataItems(200, 2)
        ' The ReDim just above discards the array from the declaration and gives an empty one of
        ' the same bounds. Rows 1 and 2 take the table ID from the cell at
        ' cont当テーブルID行/cont当テーブルID列 through キャメル変換 with False and True; the True form in row 2
        ' also becomes the output file name prefix.
        hinagataItems(1, 1) = "■{prg_name}■" : hinagataItems(1, 2) = キャメル変換(Cells(cont当テーブルID行, cont当テーブルID列), False)
        hinagataItems(2, 1) = "■{Prg_name}■" : hinagataItems(2, 2) = キャメル変換(Cells(cont当テーブルID行, cont当テーブルID列), True)
        ' For the title and URL suffix the order of Trim and UCase makes no difference to the
        ' result.
        hinagataItems(3, 1) = "■{TITLE}■" : hinagataItems(3, 2) = Trim(UCase(Cells(cont当テーブル名行, cont当テーブル名列))) 'タイトル
        ' Cells(1, 15) is row 1, column 15 (column O) of the sheet that the unqualified Cells call
        ' resolves to.
        hinagataItems(4, 1) = "■{URL_SUFFIX}■" : hinagataItems(4, 2) = UCase(Trim(Cells(1, 15))) 'URLサフィックス  URLパスはこれに準じます. Java名とsuffixは共通としました.

        ' Rows 5 to 30 copy the first generator call's outputs, one marker each; in the join case
        ' rows 5 and 6 are copied again after the child calls.
        hinagataItems(5, 1) = "■{02_01_00_LrgMidSmlPackageEntitys}■" : hinagataItems(5, 2) = 共通LrgMidSmlPackageEntitys
        hinagataItems(6, 1) = "■{02_04_AutowiredDbElements}■" : hinagataItems(6, 2) = 共通AutowiredDbElements
        hinagataItems(7, 1) = "■{02_05_GetDbEleAryFirst}■" : hinagataItems(7, 2) = 共通GetDbEleAryFirst
        ' The same generated block is registered twice, once plain and once passed through
        ' 左側タブを増やす with a count of 1, so the template can use whichever marker suits the place it
        ' is written.
        hinagataItems(8, 1) = "■{02_05_GetDbEleAryFirstTab3}■" : hinagataItems(8, 2) = 左側タブを増やす(共通GetDbEleAryFirst, 1)
        hinagataItems(9, 1) = "■{02_06_GetDbEleArys}■" : hinagataItems(9, 2) = 共通GetDbEleArys
        hinagataItems(10, 1) = "■{02_06_GetDbEleArysTab3}■" : hinagataItems(10, 2) = 左側タブを増やす(共通GetDbEleArys, 1)
        hinagataItems(11, 1) = "■{02_07_GetDbEleAryFormSet}■" : hinagataItems(11, 2) = 共通GetDbEleAryFormSet
        hinagataItems(12, 1) = "■{02_07_GetDbEleAryFormSetTab3}■" : hinagataItems(12, 2) = 左側タブを増やす(共通GetDbEleAryFormSet, 1)
        hinagataItems(13, 1) = "■{02_08_checkAndEditLrgmidsmlFor}■" : hinagataItems(13, 2) = 共通checkAndEditLrgmidsmlFor01
        hinagataItems(14, 1) = "■{02_09_checkAndEditLrgmidsmlFor}■" : hinagataItems(14, 2) = 共通checkAndEditLrgmidsmlFor02
        hinagataItems(15, 1) = "■{02_09_checkAndEditLrgmidsmlForTab4}■" : hinagataItems(15, 2) = 左側タブを増やす(共通checkAndEditLrgmidsmlFor02, 1)
        hinagataItems(16, 1) = "■{02_10_int_I}■" : hinagataItems(16, 2) = 共通int_I
        hinagataItems(17, 1) = "■{02_11_checkAndEditLrgmidsmlFor}■" : hinagataItems(17, 2) = 共通checkAndEditLrgmidsmlFor03
        hinagataItems(18, 1) = "■{02_16_checkAndEditLrgmidsmlForMethod}■" : hinagataItems(18, 2) = 共通checkAndEditLrgmidsmlForMethod
        hinagataItems(19, 1) = "■{02_17_00_checkAndEditLrgmidsmlForMethod}■" : hinagataItems(19, 2) = 共通checkAndEditLrgmidsmlFor00MethodCaller_checkAndEditLrgmidsmlForMethod
        hinagataItems(20, 1) = "■{02_17_01_00_flgsTrue}■" : hinagataItems(20, 2) = 共通flgsTrue
        hinagataItems(21, 1) = "■{02_17_02_isCheck}■" : hinagataItems(21, 2) = 共通isCheck
        hinagataItems(22, 1) = "■{02_17_03_GetDbEleArysk}■" : hinagataItems(22, 2) = 共通GetDbEleArysk
        hinagataItems(23, 1) = "■{02_20_00_LrgMidSmlObjEmptys}■" : hinagataItems(23, 2) = 共通lgmidsmlObjEmptys
        hinagataItems(24, 1) = "■{02_21_checkAndEditLrgmidsmlFor}■" : hinagataItems(24, 2) = 共通checkAndEditLrgmidsmlFor04
        hinagataItems(25, 1) = "■{02_23_GetDbEleAryFirst}■" : hinagataItems(25, 2) = 共通GetDbEleAryFirst1
        hinagataItems(26, 1) = "■{02_24_GetDbEleArys}■" : hinagataItems(26, 2) = 共通GetDbEleArys2
        hinagataItems(27, 1) = "■{02_25_GetDbEleAryFormSet}■" : hinagataItems(27, 2) = 共通GetDbEleAryFormSet3
        hinagataItems(28, 1) = "■{02_26_02_isCheck}■" : hinagataItems(28, 2) = 共通isCheck04_02
        hinagataItems(29, 1) = "■{02_26_03_GetDbEleArys}■" : hinagataItems(29, 2) = 共通GetDbEleArys04_03
        hinagataItems(30, 1) = "■{02_28_checkAndEditLrgmidsmlFor}■" : hinagataItems(30, 2) = 共通checkAndEditLrgmidsmlFor05

        Dim sortItemNames, pKeySeqLen, autowiredSeq, upload, seqKeyItm, getKeyItmSeq As Object
        Dim registerArgs, getTblPrgame, getTblPrgameInsDo, prmCommentKeyItms, reqPrmKeyItms, updateArgs, otherCopyPropertiesFromForm As Object
        Dim Itms As Object
        Dim wheres As Object
        Dim argLsts As Object
        Dim keyItmValuesForMsg As Object
        Dim keyItmValuesForUpdMsg As Object
        Dim keyItmArgs As Object
        Dim keyItmFirst As Object
        Dim logForkeyItmArgs As Object
        Dim tblRyakusho As Object
        Dim checkPkForUpdList, eleName, checkPkForUpd As Object
        Dim makePassword As Object
        Dim inslist_NASHIMOARI1, inslist_NASHIMOARI2, inslist_NASHIMOARI3, inslist_NASHIMOARI4s, inslist_NASHIMOARI5s, inslist_NASHIMOARI6, inslist_NASHIMOARI7, inslist_NASHIMOARI8s, inslist_NASHIMOARI9s As Object
        ' objNames, which the earlier call set, is passed in again here, so this call has to stay
        ' after LrgmidsmlElements関連作成ForTblController.
        Call 項目関連作成ForTblController(sortItemNames, pKeySeqLen, autowiredSeq, upload, seqKeyItm, getKeyItmSeq, registerArgs, getTblPrgame, getTblPrgameInsDo, prmCommentKeyItms, reqPrmKeyItms, updateArgs, otherCopyPropertiesFromForm,
                                Itms, wheres, argLsts, objNames, keyItmValuesForMsg, keyItmValuesForUpdMsg, keyItmArgs, keyItmFirst, logForkeyItmArgs, tblRyakusho,
                                checkPkForUpdList, eleName, checkPkForUpd, makePassword,
                                inslist_NASHIMOARI1, inslist_NASHIMOARI2, inslist_NASHIMOARI3, inslist_NASHIMOARI4s, inslist_NASHIMOARI5s, inslist_NASHIMOARI6, inslist_NASHIMOARI7, inslist_NASHIMOARI8s, inslist_NASHIMOARI9s, False)

        ' Rows 31 to 77 hold the outputs of 項目関連作成ForTblController, plus 共通int_I_PLUS and objNames
        ' from the first call.
        hinagataItems(31, 1) = "■{sortItemNames}■" : hinagataItems(31, 2) = sortItemNames
        ' LIST_MAXLINE is copied as it is rather than computed in this method.
        hinagataItems(32, 1) = "■{LIST_MAXLINE}■" : hinagataItems(32, 2) = LIST_MAXLINE
        hinagataItems(33, 1) = "■{02_02_PKeySeqLen}■" : hinagataItems(33, 2) = pKeySeqLen
        hinagataItems(34, 1) = "■{02_03_AutowiredSeq}■" : hinagataItems(34, 2) = autowiredSeq

        hinagataItems(35, 1) = "■{02_12_UploadItems}■" : hinagataItems(35, 2) = upload

        hinagataItems(36, 1) = "■{02_13_01_SeqKeyItm}■" : hinagataItems(36, 2) = seqKeyItm
        hinagataItems(37, 1) = "■{02_13_getKeyItmSeq}■" : hinagataItems(37, 2) = getKeyItmSeq
        hinagataItems(38, 1) = "■{02_14_00_registerArgs}■" : hinagataItems(38, 2) = registerArgs
        hinagataItems(39, 1) = "■{02_15_getTblPrgame}■" : hinagataItems(39, 2) = getTblPrgame
        hinagataItems(40, 1) = "■{02_15_getTblPrgameInsDo}■" : hinagataItems(40, 2) = getTblPrgameInsDo
        hinagataItems(41, 1) = "■{02_18_prmCommentKeyItms}■" : hinagataItems(41, 2) = prmCommentKeyItms
        hinagataItems(42, 1) = "■{02_19_ReqPrmKeyItms}■" : hinagataItems(42, 2) = reqPrmKeyItms

        hinagataItems(43, 1) = "■{02_22_updateArgs}■" : hinagataItems(43, 2) = updateArgs
        hinagataItems(44, 1) = "■{OtherCopyPropertiesFromForm}■" : hinagataItems(44, 2) = otherCopyPropertiesFromForm

        hinagataItems(45, 1) = "■{02_29_Itms}■" : hinagataItems(45, 2) = Itms
        hinagataItems(46, 1) = "■{02_30_wheres}■" : hinagataItems(46, 2) = wheres
        hinagataItems(47, 1) = "■{02_31_ArgLsts}■" : hinagataItems(47, 2) = argLsts

        hinagataItems(48, 1) = "■{02_32_OtherObjNamesCopyToCsv}■" : hinagataItems(48, 2) = objNames

        hinagataItems(49, 1) = "■{KeyItmValuesForMsg}■" : hinagataItems(49, 2) = keyItmValuesForMsg
        hinagataItems(50, 1) = "■{KeyItmValuesForUpdMsg}■" : hinagataItems(50, 2) = keyItmValuesForUpdMsg

        hinagataItems(51, 1) = "■{keyItmArgs}■" : hinagataItems(51, 2) = keyItmArgs
        hinagataItems(52, 1) = "■{keyItmFirst}■" : hinagataItems(52, 2) = keyItmFirst

        hinagataItems(53, 1) = "■{logForkeyItmArgs}■" : hinagataItems(53, 2) = logForkeyItmArgs
        hinagataItems(54, 1) = "■{tblRyakusho}■" : hinagataItems(54, 2) = tblRyakusho
        hinagataItems(55, 1) = "■{02_10_02_I_PLUS}■" : hinagataItems(55, 2) = 共通int_I_PLUS
        hinagataItems(56, 1) = "■{02_32_OtherObjNamesCopyToCsv}■" : hinagataItems(56, 2) = objNames

        hinagataItems(57, 1) = "■{02_33_checkPkForInsList_do}■" : hinagataItems(57, 2) = checkPkForInsList
        hinagataItems(58, 1) = "■{02_34_checkPkForMethod}■" : hinagataItems(58, 2) = checkPkForMethod
        hinagataItems(59, 1) = "■{02_35_checkPkForIns_do}■" : hinagataItems(59, 2) = checkPkForIns
        hinagataItems(60, 1) = "■{02_36_checkPkForUpdList_do}■" : hinagataItems(60, 2) = checkPkForUpdList
        hinagataItems(61, 1) = "■{02_37_EleName}■" : hinagataItems(61, 2) = eleName
        hinagataItems(62, 1) = "■{02_38_checkPkDupliForInsList_do}■" : hinagataItems(62, 2) = checkPkDupliForInsList

        hinagataItems(63, 1) = "■{02_39_checkPkForUpd_do}■" : hinagataItems(63, 2) = checkPkForUpd

        ' The _ListUpdSub pair comes from the first generator call, not from
        ' 項目関連作成ForTblController, even though the rows sit among its outputs.
        hinagataItems(64, 1) = "■{02_10_int_I_ListUpdSub}■" : hinagataItems(64, 2) = int_I_ListUpdSub
        hinagataItems(65, 1) = "■{02_10_02_I_PLUS_ListUpdSub}■" : hinagataItems(65, 2) = int_I_PLUS_ListUpdSub

        hinagataItems(66, 1) = "■{02_40_makePassword}■" : hinagataItems(66, 2) = makePassword 'パスワードコード作成
        ' Raw and tab-shifted forms of the password code, the same pattern as rows 7 and 8.
        hinagataItems(67, 1) = "■{02_40_02_makePassword}■" : hinagataItems(67, 2) = 左側タブを増やす(makePassword, 1)

        hinagataItems(68, 1) = "■{inslist_NASHIMOARI1}■" : hinagataItems(68, 2) = inslist_NASHIMOARI1
        hinagataItems(69, 1) = "■{inslist_NASHIMOARI2}■" : hinagataItems(69, 2) = inslist_NASHIMOARI2
        hinagataItems(70, 1) = "■{02_41_inslist_NASHIMOARI3}■" : hinagataItems(70, 2) = inslist_NASHIMOARI3
        hinagataItems(71, 1) = "■{02_42_inslist_NASHIMOARI4s}■" : hinagataItems(71, 2) = inslist_NASHIMOARI4s
        hinagataItems(72, 1) = "■{02_43_inslist_NASHIMOARI5s}■" : hinagataItems(72, 2) = inslist_NASHIMOARI5s
        hinagataItems(73, 1) = "■{02_44_inslist_NASHIMOARI6}■" : hinagataItems(73, 2) = inslist_NASHIMOARI6
        hinagataItems(74, 1) = "■{02_45_inslist_NASHIMOARI7}■" : hinagataItems(74, 2) = inslist_NASHIMOARI7
        hinagataItems(75, 1) = "■{02_46_inslist_NASHIMOARI8s}■" : hinagataItems(75, 2) = inslist_NASHIMOARI8s
        hinagataItems(76, 1) = "■{02_47_inslist_NASHIMOARI9s}■" : hinagataItems(76, 2) = inslist_NASHIMOARI9s

        ' Only inslist_NASHIMOARI6 also gets a tab-shifted variant.
        hinagataItems(77, 1) = "■{02_44_inslist_NASHIMOARI6_1TabPlus}■" : hinagataItems(77, 2) = 左側タブを増やす(inslist_NASHIMOARI6, 1)

        ' Row 78 defaults to an empty string, and the sub-template is converted only when the 03
        ' block has non-blank text after Trim. The conversion reads hinagataItems as it stands
        ' now, so rows 1 to 77 can appear in it but later rows cannot.
        hinagataItems(78, 1) = "■{02_11_02_checkAndEditLrgmidsmlFor}■" : hinagataItems(78, 2) = ""
        If Trim(共通checkAndEditLrgmidsmlFor03) <> "" Then
            hinagataItems(78, 2) = hinagataグループ名指定のhinagata変換(hinagataController, "02_11_02_checkAndEditLrgmidsmlFor部品.txt", hinagataItems)
        End If

        ' The lookup key is the table ID in lower case, so a sheet ID like "Orders" matches a map
        ' key "orders". A hit means the table is a join parent and gets the join-parent template;
        ' any other table goes to the plain controller template in the Else branch.
        If Join親テーブル達マップ.Exists(LCase(Cells(cont当テーブルID行, cont当テーブルID列))) Then
            'Join主テーブルの作成 (Join主テーブルはJavaのとして作成だから、カナ変換即否定で・・)
            Dim joinChildCont As New controllerForJoinC部品作成
            ' The current sheet's name is saved so that アクティブシートIDX can be set back after the
            ' child sheet has been processed.
            Dim 親テーブルシート名 As Object = シート名配列達(アクティブシートIDX)

            ' Public_Joinテーブルマップ is set to this table's join entry before any join generator call
            ' runs; the keys read from it later are 子テーブルシート名, 親テーブル, 子テーブル and 子テーブル日本語名.
            Public_Joinテーブルマップ = Nothing
            Public_Joinテーブルマップ = Join親テーブル達マップ(LCase(Cells(cont当テーブルID行, cont当テーブルID列)))

            ' DbElementPackageEntitysMap is emptied again, so whatever the plain pass left in it
            ' is gone before the join-parent pass starts.
            DbElementPackageEntitysMap = Nothing
            DbElementPackageEntitysMap = CreateObject("Scripting.Dictionary")

            Dim joinP_LrgMidSmlPackageEntitys, joinP_AutowiredDbElements, joinP_GetDbEleAryFirst, joinP_GetDbEleArys, joinP_GetDbEleAryFormSet As Object
            Dim joinP_checkAndEditLrgmidsmlFor01, joinP_checkAndEditLrgmidsmlFor02, joinP_int_I, joinP_int_I_PLUS, joinP_checkAndEditLrgmidsmlFor03, joinP_checkAndEditLrgmidsmlForMethod, joinP_checkAndEditLrgmidsmlFor00MethodCaller As Object
            Dim joinP_flgsTrue, joinP_isCheck, joinP_GetDbEleArysk, joinP_lgmidsmlObjEmptys, joinP_checkAndEditLrgmidsmlFor04, joinP_GetDbEleAryFirst1, joinP_GetDbEleArys2, joinP_GetDbEleAryFormSet3 As Object
            Dim joinP_isCheck04_02, joinP_GetDbEleArys04_03, joinP_checkAndEditLrgmidsmlFor05, joinP_objNames As Object
            Dim joinP_checkPkForInsList, joinP_checkPkForIns, joinP_checkPkForMethod, joinP_checkPkDupliForInsList, joinP_int_I_ListUpdSub, joinP_int_I_PLUS_ListUpdSub As Object
            ' The same generator as the plain pass, called with True and with its own joinP_
            ' variables, so the plain-pass values in hinagataItems stay as they are.
            Call LrgmidsmlElements関連作成ForTblController(joinP_LrgMidSmlPackageEntitys, joinP_AutowiredDbElements, joinP_GetDbEleAryFirst, joinP_GetDbEleArys, joinP_GetDbEleAryFormSet,
                        joinP_checkAndEditLrgmidsmlFor01, joinP_checkAndEditLrgmidsmlFor02, joinP_int_I, joinP_int_I_PLUS, joinP_checkAndEditLrgmidsmlFor03, joinP_checkAndEditLrgmidsmlForMethod, joinP_checkAndEditLrgmidsmlFor00MethodCaller,
                        joinP_flgsTrue, joinP_isCheck, joinP_GetDbEleArysk, joinP_lgmidsmlObjEmptys, joinP_checkAndEditLrgmidsmlFor04, joinP_GetDbEleAryFirst1, joinP_GetDbEleArys2, joinP_GetDbEleAryFormSet3,
                        joinP_isCheck04_02, joinP_GetDbEleArys04_03, joinP_checkAndEditLrgmidsmlFor05, joinP_objNames,
                        joinP_checkPkForInsList, joinP_checkPkForIns, joinP_checkPkForMethod, joinP_checkPkDupliForInsList, joinP_int_I_ListUpdSub, joinP_int_I_PLUS_ListUpdSub, True)

            Dim joinP_sortItemNames, joinP_pKeySeqLen, joinP_autowiredSeq, joinP_upload, joinP_seqKeyItm, joinP_getKeyItmSeq As Object
            Dim joinP_registerArgs, joinP_getTblPrgame, joinP_getTblPrgameInsDo, joinP_prmCommentKeyItms, joinP_reqPrmKeyItms, joinP_updateArgs, joinP_otherCopyPropertiesFromForm As Object
            Dim joinP_Itms, joinP_wheres, joinP_argLsts As Object
            Dim joinP_keyItmValuesForMsg, joinP_keyItmValuesForUpdMsg, joinP_keyItmArgs, joinP_keyItmFirst, joinP_logForkeyItmArgs, joinP_tblRyakusho As Object
            Dim joinP_checkPkForUpdList, joinP_eleName, joinP_checkPkForUpd, joinP_makePassword As Object
            Dim joinP_inslist_NASHIMOARI1, joinP_inslist_NASHIMOARI2, joinP_inslist_NASHIMOARI3, joinP_inslist_NASHIMOARI4s, joinP_inslist_NASHIMOARI5s, joinP_inslist_NASHIMOARI6, joinP_inslist_NASHIMOARI7, joinP_inslist_NASHIMOARI8s, joinP_inslist_NASHIMOARI9s As Object
            ' Second join-parent call with True; only some of its joinP_ outputs reach
            ' hinagataItems (rows 37, 40, 50 and 84 to 87).
            Call 項目関連作成ForTblController(joinP_sortItemNames, joinP_pKeySeqLen, joinP_autowiredSeq, joinP_upload, joinP_seqKeyItm, joinP_getKeyItmSeq, joinP_registerArgs, joinP_getTblPrgame, joinP_getTblPrgameInsDo, joinP_prmCommentKeyItms, joinP_reqPrmKeyItms, joinP_updateArgs, joinP_otherCopyPropertiesFromForm,
                            joinP_Itms, joinP_wheres, joinP_argLsts, joinP_objNames, joinP_keyItmValuesForMsg, joinP_keyItmValuesForUpdMsg, joinP_keyItmArgs, joinP_keyItmFirst, joinP_logForkeyItmArgs, joinP_tblRyakusho,
                            joinP_checkPkForUpdList, joinP_eleName, joinP_checkPkForUpd, joinP_makePassword,
                            joinP_inslist_NASHIMOARI1, joinP_inslist_NASHIMOARI2, joinP_inslist_NASHIMOARI3, joinP_inslist_NASHIMOARI4s, joinP_inslist_NASHIMOARI5s, joinP_inslist_NASHIMOARI6, joinP_inslist_NASHIMOARI7, joinP_inslist_NASHIMOARI8s, joinP_inslist_NASHIMOARI9s, True)

            ' Row 37 keeps its marker but takes the join-parent value. Rows 40 and 50 also change
            ' their marker names, so in the join case the markers ■{02_15_getTblPrgameInsDo}■ and
            ' ■{KeyItmValuesForUpdMsg}■ are no longer in the table.
            hinagataItems(37, 1) = "■{02_13_getKeyItmSeq}■" : hinagataItems(37, 2) = joinP_getKeyItmSeq
            hinagataItems(40, 1) = "■{02_15_JoinP_getTblPrgameInsDo}■" : hinagataItems(40, 2) = joinP_getTblPrgameInsDo

            hinagataItems(50, 1) = "■{JoinP_KeyItmValuesForUpdMsg}■" : hinagataItems(50, 2) = joinP_keyItmValuesForUpdMsg

            ' Rows 79 to 87 add JoinP_ markers alongside the existing rows instead of overwriting
            ' them.
            hinagataItems(79, 1) = "■{02_07_JoinP_GetDbEleAryFormSet}■" : hinagataItems(79, 2) = joinP_GetDbEleAryFormSet
            hinagataItems(80, 1) = "■{02_21_JoinP_checkAndEditLrgmidsmlFor}■" : hinagataItems(80, 2) = joinP_checkAndEditLrgmidsmlFor04
            hinagataItems(81, 1) = "■{02_09_JoinP_checkAndEditLrgmidsmlFor}■" : hinagataItems(81, 2) = joinP_checkAndEditLrgmidsmlFor02
            hinagataItems(82, 1) = "■{02_09_JoinP_checkAndEditLrgmidsmlForTab3}■" : hinagataItems(82, 2) = 左側タブを増やす(joinP_checkAndEditLrgmidsmlFor02, 1)
            hinagataItems(83, 1) = "■{02_35_JoinP_checkPkForIns_do}■" : hinagataItems(83, 2) = joinP_checkPkForIns
            hinagataItems(84, 1) = "■{02_14_00_JoinP_registerArgs}■" : hinagataItems(84, 2) = joinP_registerArgs

            hinagataItems(85, 1) = "■{02_22_JoinP_updateArgs}■" : hinagataItems(85, 2) = joinP_updateArgs
            hinagataItems(86, 1) = "■{02_29_JoinP_Itms}■" : hinagataItems(86, 2) = joinP_Itms
            hinagataItems(87, 1) = "■{02_39_JoinP_checkPkForUpd_do}■" : hinagataItems(87, 2) = joinP_checkPkForUpd

            'Join主の作成直後に Join子マップを指定してJoin子部品作成
            アクティブシートIDX = シートIDXMap(Public_Joinテーブルマップ("子テーブルシート名"))
            Dim joinC_checkAndEditLrgmidsmlFor01, joinC_checkAndEditLrgmidsmlFor02, joinC_checkAndEditLrgmidsmlFor03, joinC_checkAndEditLrgmidsmlForMethod, joinC_checkAndEditLrgmidsmlFor00MethodCaller As Object
            Dim joinC_lgmidsmlObjEmptys, joinC_checkAndEditLrgmidsmlFor05, joinC_checkPkForInsList, joinC_checkPkDupliForInsList, joinC_checkPkForUpd As Object
            Dim joinC_upload, joinC_Itms, joinC_makePassword, joinC_uploadItems As Object
            ' Many arguments are the 共通 and plain-pass variables rather than joinC_ ones, and the
            ' last argument is joinC_checkPkForUpd where the other calls pass a Boolean; only the
            ' joinC_ results get rows of their own below.
            joinChildCont.LrgmidsmlElements関連作成ForTblController(共通LrgMidSmlPackageEntitys, 共通AutowiredDbElements, 共通GetDbEleAryFirst, 共通GetDbEleArys, 共通GetDbEleAryFormSet,
                            joinC_checkAndEditLrgmidsmlFor01, joinC_checkAndEditLrgmidsmlFor02, 共通int_I, 共通int_I_PLUS, joinC_checkAndEditLrgmidsmlFor03, joinC_checkAndEditLrgmidsmlForMethod, joinC_checkAndEditLrgmidsmlFor00MethodCaller,
                            共通flgsTrue, 共通isCheck, 共通GetDbEleArysk, joinC_lgmidsmlObjEmptys, 共通checkAndEditLrgmidsmlFor04, 共通GetDbEleAryFirst1, 共通GetDbEleArys2, 共通GetDbEleAryFormSet3,
                            共通isCheck04_02, 共通GetDbEleArys04_03, joinC_checkAndEditLrgmidsmlFor05, objNames,
                            joinC_checkPkForInsList, checkPkForIns, checkPkForMethod, joinC_checkPkDupliForInsList, int_I_ListUpdSub, int_I_PLUS_ListUpdSub, joinC_checkPkForUpd)
            ' Apart from joinC_upload, joinC_Itms, joinC_makePassword and the last argument
            ' joinC_uploadItems, this call receives the plain-pass variables that rows 31 to 77
            ' were already copied from.
            joinChildCont.項目関連作成ForTblController(sortItemNames, pKeySeqLen, autowiredSeq, joinC_upload, seqKeyItm, getKeyItmSeq, registerArgs, getTblPrgame, getTblPrgameInsDo, prmCommentKeyItms, reqPrmKeyItms, updateArgs, otherCopyPropertiesFromForm,
                           joinC_Itms, wheres, argLsts, objNames, keyItmValuesForMsg, keyItmValuesForUpdMsg, keyItmArgs, keyItmFirst, logForkeyItmArgs, tblRyakusho,
                           checkPkForUpdList, eleName, checkPkForUpd, joinC_makePassword,
                           inslist_NASHIMOARI1, inslist_NASHIMOARI2, inslist_NASHIMOARI3, inslist_NASHIMOARI4s, inslist_NASHIMOARI5s, inslist_NASHIMOARI6, inslist_NASHIMOARI7, inslist_NASHIMOARI8s, inslist_NASHIMOARI9s, joinC_uploadItems)

            ' Rows 5 and 6 are read again from the 共通 variables after joinChildCont's calls, which
            ' were given those variables; the other rows filled earlier from shared variables keep
            ' the values they had when they were set.
            hinagataItems(5, 1) = "■{02_01_00_LrgMidSmlPackageEntitys}■" : hinagataItems(5, 2) = 共通LrgMidSmlPackageEntitys
            hinagataItems(6, 1) = "■{02_04_AutowiredDbElements}■" : hinagataItems(6, 2) = 共通AutowiredDbElements

            ' The parent and child table names from the join entry are each registered in both the
            ' False and True forms of キャメル変換, matching rows 1 and 2 for the table itself.
            hinagataItems(88, 1) = "■{parent_Prg_name}■" : hinagataItems(88, 2) = キャメル変換(Public_Joinテーブルマップ("親テーブル"), False)
            hinagataItems(89, 1) = "■{Parent_Prg_name}■" : hinagataItems(89, 2) = キャメル変換(Public_Joinテーブルマップ("親テーブル"), True) 'Join親のテーブル名
            hinagataItems(90, 1) = "■{Child_Prg_name}■" : hinagataItems(90, 2) = キャメル変換(Public_Joinテーブルマップ("子テーブル"), True) 'Join子のテーブル名
            hinagataItems(91, 1) = "■{child_Prg_name}■" : hinagataItems(91, 2) = キャメル変換(Public_Joinテーブルマップ("子テーブル"), False) 'Join子のテーブル名
            hinagataItems(92, 1) = "■{TITLE}■" : hinagataItems(92, 2) = Trim(UCase(Cells(cont当テーブル名行, cont当テーブル名列))) 'Join子のテーブル日本語名
            hinagataItems(93, 1) = "■{CHILD_TITLE}■" : hinagataItems(93, 2) = Public_Joinテーブルマップ("子テーブル日本語名") 'Join子のテーブル日本語名
            hinagataItems(94, 1) = "■{JOIN_DSP_DEFAULT_SIZE}■" : hinagataItems(94, 2) = C_JOIN_DSP_DEFAULT_SIZE

            ' JoinC_ blocks follow the same raw-plus-tab-shifted pattern as the plain ones; 02_09
            ' gets both a one-step and a two-step shift.
            hinagataItems(95, 1) = "■{02_08_JoinC_checkAndEditLrgmidsmlFor}■" : hinagataItems(95, 2) = joinC_checkAndEditLrgmidsmlFor01
            hinagataItems(96, 1) = "■{02_08_JoinC_checkAndEditLrgmidsmlForTab3}■" : hinagataItems(96, 2) = 左側タブを増やす(joinC_checkAndEditLrgmidsmlFor01, 1)

            hinagataItems(97, 1) = "■{02_09_JoinC_checkAndEditLrgmidsmlFor}■" : hinagataItems(97, 2) = joinC_checkAndEditLrgmidsmlFor02
            hinagataItems(98, 1) = "■{02_09_JoinC_checkAndEditLrgmidsmlForTab3}■" : hinagataItems(98, 2) = 左側タブを増やす(joinC_checkAndEditLrgmidsmlFor02, 1)
            ' This is the only place a count of 2 is passed to 左側タブを増やす.
            hinagataItems(99, 1) = "■{02_09_JoinC_checkAndEditLrgmidsmlForTab4}■" : hinagataItems(99, 2) = 左側タブを増やす(joinC_checkAndEditLrgmidsmlFor02, 2)

            hinagataItems(100, 1) = "■{02_11_JoinC_checkAndEditLrgmidsmlFor}■" : hinagataItems(100, 2) = joinC_checkAndEditLrgmidsmlFor03
            hinagataItems(101, 1) = "■{02_16_JoinC_checkAndEditLrgmidsmlForMethod}■" : hinagataItems(101, 2) = joinC_checkAndEditLrgmidsmlForMethod
            hinagataItems(102, 1) = "■{02_17_00_JoinC_checkAndEditLrgmidsmlForMethod}■" : hinagataItems(102, 2) = joinC_checkAndEditLrgmidsmlFor00MethodCaller
            hinagataItems(103, 1) = "■{02_20_00_JoinC_LrgMidSmlObjEmptys}■" : hinagataItems(103, 2) = joinC_lgmidsmlObjEmptys
            hinagataItems(104, 1) = "■{02_21_checkAndEditLrgmidsmlFor}■" : hinagataItems(104, 2) = 共通checkAndEditLrgmidsmlFor04
            hinagataItems(105, 1) = "■{02_23_GetDbEleAryFirst}■" : hinagataItems(105, 2) = 共通GetDbEleAryFirst1
            hinagataItems(106, 1) = "■{02_24_GetDbEleArys}■" : hinagataItems(106, 2) = 共通GetDbEleArys2
            hinagataItems(107, 1) = "■{02_25_GetDbEleAryFormSet}■" : hinagataItems(107, 2) = 共通GetDbEleAryFormSet3
            hinagataItems(108, 1) = "■{02_26_02_isCheck}■" : hinagataItems(108, 2) = 共通isCheck04_02
            hinagataItems(109, 1) = "■{02_26_03_GetDbEleArys}■" : hinagataItems(109, 2) = 共通GetDbEleArys04_03
            hinagataItems(110, 1) = "■{02_28_JoinC_checkAndEditLrgmidsmlFor}■" : hinagataItems(110, 2) = joinC_checkAndEditLrgmidsmlFor05

            ' joinC_upload comes from joinChildCont's 項目関連作成ForTblController call, while row 35
            ' still holds the plain upload.
            hinagataItems(111, 1) = "■{02_12_JoinC_UploadItems}■" : hinagataItems(111, 2) = joinC_upload

            hinagataItems(112, 1) = "■{02_29_JoinC_Itms}■" : hinagataItems(112, 2) = joinC_Itms

            hinagataItems(113, 1) = "■{02_33_JoinC_checkPkForInsList_do}■" : hinagataItems(113, 2) = joinC_checkPkForInsList
            hinagataItems(114, 1) = "■{02_33_JoinC_checkPkForUpd_do}■" : hinagataItems(114, 2) = joinC_checkPkForUpd
            ' The marker for row 115 is set first and its value after arrs has been prepared,
            ' because the value is built by converting joinC_checkPkDupliForInsList.
            hinagataItems(115, 1) = "■{02_38_JoinC_checkPkDupliForInsList_do}■"
            ' ReDim clears arrs, so only row 1 is set and rows 2 to 10 stay Nothing during both
            ' conversions.
            ReDim arrs(10, 2) '部品作成の置き場へ
            arrs(1, 1) = "■{Join}■" : arrs(1, 2) = ""
            ' The same fragment is converted twice, once with ■{Join}■ paired with an empty string
            ' for row 115 and once with it paired with "Join" for row 116, which is then shifted
            ' by one tab.
            hinagataItems(115, 2) = 文字列変換(joinC_checkPkDupliForInsList, arrs)
            hinagataItems(116, 1) = "■{02_38_JoinC_checkPkDupliForInsList_doTab4}■"
            arrs(1, 1) = "■{Join}■" : arrs(1, 2) = "Join"
            hinagataItems(116, 2) = 左側タブを増やす(文字列変換(joinC_checkPkDupliForInsList, arrs), 1)


            hinagataItems(117, 1) = "■{02_40_JoinC_makePassword}■" : hinagataItems(117, 2) = joinC_makePassword 'パスワードコード作成
            hinagataItems(118, 1) = "■{02_40_02_JoinC_makePassword}■" : hinagataItems(118, 2) = 左側タブを増やす(joinC_makePassword, 1)

            ' As with row 78, row 119 is filled only when the child's 03 block is non-blank, and
            ' the sub-template sees rows 1 to 118 as they stand now.
            hinagataItems(119, 1) = "■{02_11_02_JoinC_checkAndEditLrgmidsmlFor}■" : hinagataItems(119, 2) = ""
            If Trim(joinC_checkAndEditLrgmidsmlFor03) <> "" Then
                hinagataItems(119, 2) = hinagataグループ名指定のhinagata変換(hinagataController, "02_11_02_JoinC_checkAndEditLrgmidsmlFor部品.txt", hinagataItems)
            End If


            ' joinC_uploadItems is the value that joinChildCont's 項目関連作成ForTblController call was
            ' given as its last argument.
            hinagataItems(120, 1) = "■{02_49_JoinC_UploadItems}■" : hinagataItems(120, 2) = joinC_uploadItems

            アクティブシートIDX = シートIDXMap(親テーブルシート名)

            Dim joinC_SetPKItem, joinC_findByPk_Args, joinC_PK_Item, joinC_PK_Item_Name, joinC_findByPk_Args_Join As Object
            ' This runs only after the active index has been set back from 親テーブルシート名.
            Call 親子PK関連作成ForControll(joinC_SetPKItem, joinC_findByPk_Args, joinC_PK_Item, joinC_PK_Item_Name, joinC_findByPk_Args_Join)

            ' Rows 121 to 126 hold the five outputs of 親子PK関連作成ForControll and an import line.
            hinagataItems(121, 1) = "■{02_48_JoinC_SetPKItem}■" : hinagataItems(121, 2) = joinC_SetPKItem
            hinagataItems(122, 1) = "■{JoinC_findByPk_Args}■" : hinagataItems(122, 2) = joinC_findByPk_Args

            hinagataItems(123, 1) = "■{JoinC_PK_Item}■" : hinagataItems(123, 2) = joinC_PK_Item
            hinagataItems(124, 1) = "■{JoinC_PK_Item_Name}■" : hinagataItems(124, 2) = joinC_PK_Item_Name
            ' The import line uses the child table name in the same True camel form as row 90,
            ' inside a fixed package prefix.
            hinagataItems(125, 1) = "■{02_01_00_ChildEntitys}■" : hinagataItems(125, 2) = "import com.mireno.demo.entity." & キャメル変換(Public_Joinテーブルマップ("子テーブル"), True) & ";" 'jsのHiddenSearchForm対応
            hinagataItems(126, 1) = "■{JoinC_findByPk_Args_Join}■" : hinagataItems(126, 2) = joinC_findByPk_Args_Join

            ' The sub-template is converted every time, before row 127 exists, so its own marker
            ' is never in the table during that conversion; whether the result is used depends on
            ' the check below.
            Dim checkPkForUpload
            checkPkForUpload = hinagataグループ名指定のhinagata変換(hinagataController, "02_50_01_checkPkForUpload部品.txt", hinagataItems)
            hinagataItems(127, 1) = "■{02_50_01_checkPkForUpload}■"
            ' Only the exact value "無" keeps the upload check, followed by a line break; any other
            ' value, blank included, leaves row 127 as an empty string.
            If Public_PK_シーケンス有無 = "無" Then '無はAUTO_INCREMENT列とみなす
                hinagataItems(127, 2) = checkPkForUpload & vbCrLf
            Else
                hinagataItems(127, 2) = ""
            End If

            ' The join-parent template receives every row filled so far, up to 127.
            outputText = hinagataグループ名指定のhinagata変換(hinagataController, "02_00_TblJoinParentController.txt", hinagataItems) 'Join主
        Else

            ' A plain table's template receives only rows 1 to 78; both branches then go to the
            ' same file output, named from row 2.
            outputText = hinagataグループ名指定のhinagata変換(hinagataController, "02_00_TblController.txt", hinagataItems) '通常テーブル

        End If

        フォルダ指定File出力("\作成先フォルダ\demo-spring-mireno\src\main\java\com\mireno\demo\controller\admin", hinagataItems(2, 2) & "Controller.java", outputText)

    End Sub


End Class
