' Fills the sales detail grid from a list of detail records, giving each record a block of DanSuu
' sheet rows, then applies the screen's permission flags and moves focus to the first editable
' cell. SetSpdFromList clears the grid and appends rows through SpdAddNewRow. It writes each field
' at the row offset (Dan) and column (Retu) held in m_SpdInfo.Fld, and decides each record's
' delete-check state before SpdSetCellState_OneLine applies the row's edit state. Set-product rows
' share state across iterations: the slip-category code, the quantity and a running key in
' m_SetOyaMaxSeq carry from a non-child row to the child rows after it, so each child is tied to
' the nearest earlier parent. Exceptions are caught and reported through PO_ErrMsg with a non-zero
' return.
Imports LornefenCommon
Imports LornefenCommon.SpdComm
Imports LornefenCommon.SpdComm2
Imports LornefenCommon.ComFunc
Imports MiteRio.FKDef
Imports MiteRio.CLS_D11_Uri

Partial Public Class FRM_D11_001
    Inherits FRM_COM01_001

#Region " 売上データ内容編集 "

    ''' <summary>
    ''' （売上）スプレッドへのセット
    ''' </summary>
    ''' <returns>=0：正常／<>0：異常</returns>
    ''' <remarks></remarks>
    Private Function SetSpdFromList(ByVal PI_Bd As List(Of gtypUriBd), _
                                    ByRef PO_ErrMsg As String) As Integer

        Dim ii As Integer                           '行INDEX
        ' First sheet row of the current record's block; every field's row is r_base plus that
        ' field's Dan offset.
        Dim r_base As Integer                       '基準スプレッド行位置
        ' Value written to SET_OYA_DENKU_CD; declared outside the loop so a child row keeps the
        ' code from the latest non-child row instead of its own.
        Dim retc_s As String = ""

        ' Quantity written to SET_OYA_SUR, carried across iterations like retc_s; as a Decimal it
        ' starts at 0, so a child row that comes before any other row gets 0.
        Dim RN_SYUK As Decimal

        ' Preset failure code; only reaching the end of the Try replaces it with 0, so any
        ' exception leaves -255 as the result.
        SetSpdFromList = -255

        Try

            ' Cleared first so a successful call hands back an empty message.
            PO_ErrMsg = ""

            ' Drops every existing row so the grid holds only PI_Bd plus the optional trailing
            ' input row, and so the block positions computed from zero below match the sheet.
            spd1_Main.RowCount = 0

            With m_SpdInfo
                ' Each pass appends a row block and writes record ii into it. r_base comes from ii
                ' rather than from RowCount, so the two match only while each SpdAddNewRow call
                ' adds DanSuu rows. For example, with DanSuu 2, record 3 starts at row 6 and a
                ' field with Dan 1 lands on row 7. An empty list skips the loop.
                For ii = 0 To PI_Bd.Count - 1
                    '行追加
                    SpdAddNewRow(spd1_Main.RowCount)

                    '基準位置をセット
                    r_base = ii * .DanSuu

                    'シート表示位置にセット
                    spd1_Main.RowHeader.Cells(r_base, 0).Value = PI_Bd(ii).LINE_NO
                    ' The row header above takes LINE_NO. The delete check starts cleared, and its
                    ' editability is decided only after all fields are written.
                    SetCellValue_Boolean(spd1_Main, r_base + .Fld(fldId.DelChk).Dan, .Fld(fldId.DelChk).Retu, False, False)         '行操作可フラグ    'ADD 2013/02/13 共通 New
                    SetCellValue_Integer(spd1_Main, r_base + .Fld(fldId.JDATA_NO).Dan, .Fld(fldId.JDATA_NO).Retu, PI_Bd(ii).JDATA_NO, False)
                    SetCellValue_String(spd1_Main, r_base + .Fld(fldId.JYU_NO).Dan, .Fld(fldId.JYU_NO).Retu, PI_Bd(ii).JYU_NO, False)     'ADD 2013/02/08 共通 New
                    SetCellValue_Integer(spd1_Main, r_base + .Fld(fldId.JCNTER).Dan, .Fld(fldId.JCNTER).Retu, PI_Bd(ii).CNTER_Jyu, False) 'ADD 2013/02/06 共通 か所問屋
                    SetCellValue_Integer(spd1_Main, r_base + .Fld(fldId.JMEI_SEQ).Dan, .Fld(fldId.JMEI_SEQ).Retu, PI_Bd(ii).JMEI_SEQ, False)       'ADD 2013/02/06 共通 か所問屋
                    SetCellValue_Integer(spd1_Main, r_base + .Fld(fldId.JLINE_NO).Dan, .Fld(fldId.JLINE_NO).Retu, PI_Bd(ii).JLINE_NO, False)       'ADD 2013/02/08 共通 New
                    SetCellValue_String(spd1_Main, r_base + .Fld(fldId.DENKU_CD).Dan, .Fld(fldId.DENKU_CD).Retu, PI_Bd(ii).DENKU_CD, False)
                    SetCellValue_String(spd1_Main, r_base + .Fld(fldId.DENKU_RM).Dan, .Fld(fldId.DENKU_RM).Retu, PI_Bd(ii).DENKU_RM, False)
                    SetCellValue_Integer(spd1_Main, r_base + .Fld(fldId.SYUKKA_FL).Dan, .Fld(fldId.SYUKKA_FL).Retu, PI_Bd(ii).SYUKKA_FL, False)       'ADD 2013/02/07 共通
                    SetCellValue_String(spd1_Main, r_base + .Fld(fldId.HIN_CD).Dan, .Fld(fldId.HIN_CD).Retu, PI_Bd(ii).HIN_CD, False)
                    SetCellValue_String(spd1_Main, r_base + .Fld(fldId.HIN_NM1).Dan, .Fld(fldId.HIN_NM1).Retu, PI_Bd(ii).HIN_NM1, False)
                    SetCellValue_String(spd1_Main, r_base + .Fld(fldId.KIKAKU).Dan, .Fld(fldId.KIKAKU).Retu, PI_Bd(ii).KIKAKU, False)
                    ' Warehouse code, name and category are written only when warehouse use is
                    ' enabled; otherwise those cells keep whatever the newly added row holds.
                    If gunyUSE_SOUKO = genmKyokaKbn.Ari Then                                                            'ADD 2015/04/17 採用区分(倉庫) START
                        SetCellValue_String(spd1_Main, r_base + .Fld(fldId.SOUKO_CD).Dan, .Fld(fldId.SOUKO_CD).Retu, PI_Bd(ii).SOUKO_CD, False)
                        SetCellValue_String(spd1_Main, r_base + .Fld(fldId.SOUKO_RM).Dan, .Fld(fldId.SOUKO_RM).Retu, PI_Bd(ii).SOUKO_RM, False)
                        SetCellValue_Integer(spd1_Main, r_base + .Fld(fldId.Sou_SOUKO_KBN).Dan, .Fld(fldId.Sou_SOUKO_KBN).Retu, PI_Bd(ii).Sou_SOUKO_KBN, False)        'ADD 2015/04/09 
                    End If                                                                                              'ADD 2015/04/17 採用区分(倉庫) END

                    SetCellValue_String(spd1_Main, r_base + .Fld(fldId.HIN_SYU_CD).Dan, .Fld(fldId.HIN_SYU_CD).Retu, PI_Bd(ii).HIN_SYU_CD, False)         'ADD 2015/12/14 
                    SetCellValue_String(spd1_Main, r_base + .Fld(fldId.HIN_SYU_RM).Dan, .Fld(fldId.HIN_SYU_RM).Retu, PI_Bd(ii).HIN_SYU_RM, False)         'ADD 2015/12/14 
                    SetCellValue_Integer(spd1_Main, r_base + .Fld(fldId.HIN_SYU_BNR).Dan, .Fld(fldId.HIN_SYU_BNR).Retu, PI_Bd(ii).HIN_SYU_BNR, False)         'ADD 2015/12/14 '   'ADD 2019/06/06 CM麺設定 麺側は分類を非活性

                    SetCellValue_Decimal(spd1_Main, r_base + .Fld(fldId.SUR).Dan, .Fld(fldId.SUR).Retu, PI_Bd(ii).SUR, False)
                    SetCellValue_String(spd1_Main, r_base + .Fld(fldId.TANI_NM).Dan, .Fld(fldId.TANI_NM).Retu, PI_Bd(ii).TANI_NM, False)
                    SetCellValue_Date(spd1_Main, r_base + .Fld(fldId.MEI_END_YMD).Dan, .Fld(fldId.MEI_END_YMD).Retu, PI_Bd(ii).MEI_END_YMD, False)   'ADD 2013/11/27 共通
                    SetCellValue_String(spd1_Main, r_base + .Fld(fldId.KIKAN).Dan, .Fld(fldId.KIKAN).Retu, PI_Bd(ii).KIKAN, False)                   'ADD 2013/02/06 共通 賞味期限機能
                    SetCellValue_Decimal(spd1_Main, r_base + .Fld(fldId.GENTANKA).Dan, .Fld(fldId.GENTANKA).Retu, PI_Bd(ii).GENTANKA, False)
                    SetCellValue_Decimal(spd1_Main, r_base + .Fld(fldId.GENKA).Dan, .Fld(fldId.GENKA).Retu, PI_Bd(ii).GENKA, False)
                    SetCellValue_Decimal(spd1_Main, r_base + .Fld(fldId.TANKA).Dan, .Fld(fldId.TANKA).Retu, PI_Bd(ii).TANKA, False)
                    ' With DEN_NO equal to 999999999, the amount column shows IKKATUZEI instead of
                    ' the stored KIN. The same test zeroes ZEI further down and takes away row
                    ' deletion.
                    If m_UriNew.DEN_NO = 999999999 Then                                                               'UPD 2013/02/08 共通
                        SetCellValue_Decimal(spd1_Main, r_base + .Fld(fldId.KIN).Dan, .Fld(fldId.KIN).Retu, PI_Bd(ii).IKKATUZEI, False)
                    Else
                        SetCellValue_Decimal(spd1_Main, r_base + .Fld(fldId.KIN).Dan, .Fld(fldId.KIN).Retu, PI_Bd(ii).KIN, False)
                    End If
                    SetCellValue_String(spd1_Main, r_base + .Fld(fldId.BIKOU).Dan, .Fld(fldId.BIKOU).Retu, PI_Bd(ii).BIKOU, False)
                    SetCellValue_String(spd1_Main, r_base + .Fld(fldId.BIKOU2).Dan, .Fld(fldId.BIKOU2).Retu, PI_Bd(ii).BIKOU2, False)       'ADD 2013/02/08 共通
                    SetCellValue_String(spd1_Main, r_base + .Fld(fldId.SIRSK_CD).Dan, .Fld(fldId.SIRSK_CD).Retu, PI_Bd(ii).SIRSK_CD, False) 'ADD 2014/12/24 セット品の仕入先表示
                    SetCellValue_String(spd1_Main, r_base + .Fld(fldId.SIRSK_RM).Dan, .Fld(fldId.SIRSK_RM).Retu, PI_Bd(ii).SIRSK_RM, False) 'ADD 2013/02/08 共通
                    ' Only a set parent gets the literal label in SET_FL; children and ordinary
                    ' rows get an empty string, so the label marks where each set begins.
                    If PI_Bd(ii).SET_OYAKO_FL = genmSetOyakoFl.Oya Then                                                         'ADD 2013/02/07 共通
                        SetCellValue_String(spd1_Main, r_base + .Fld(fldId.SET_FL).Dan, .Fld(fldId.SET_FL).Retu, "セット", False)
                    Else
                        SetCellValue_String(spd1_Main, r_base + .Fld(fldId.SET_FL).Dan, .Fld(fldId.SET_FL).Retu, "", False)
                    End If                                                                                                  'ADD 2013/02/07 共通
                    SetCellValue_Decimal(spd1_Main, r_base + .Fld(fldId.KOUSEI_SUR).Dan, .Fld(fldId.KOUSEI_SUR).Retu, PI_Bd(ii).KOUSEI_SUR, False)  'ADD 2012/12/04 賞味期限機能
                    ' Any non-zero CHECK_MK shows as checked.
                    SetCellValue_Boolean(spd1_Main, r_base + .Fld(fldId.CHECK_MK).Dan, .Fld(fldId.CHECK_MK).Retu, PI_Bd(ii).CHECK_MK <> 0, False)      'UPD 2013/02/08 共通 New ハンディ関連 判定にラジオボタン追加
                    ' The inspection checkbox is written only when the handy option is on, and it
                    ' is checked only when the flag equals Sumi.
                    If gunyHANDY_OPTION = genmHandyOption.Ari Then                                                          'ADD 2015/02/06 ハンディ関連 START
                        SetCellValue_Boolean(spd1_Main, r_base + .Fld(fldId.MEI_SYUKKA_KENPIN_FL).Dan, .Fld(fldId.MEI_SYUKKA_KENPIN_FL).Retu, PI_Bd(ii).MEI_SYUKKA_KENPIN_FL = genmSyukkaKenpinFl.Sumi, False)
                    End If                                                                                                  'ADD 2015/02/06 ハンディ関連 END
                    SetCellValue_Date(spd1_Main, r_base + .Fld(fldId.HENK_YMD_Min).Dan, .Fld(fldId.HENK_YMD_Min).Retu, PI_Bd(ii).HENK_YMD_Min, False)      'ADD 2013/02/07 売上修正 返品数不備
                    SetCellValue_Date(spd1_Main, r_base + .Fld(fldId.HENK_YMD_Max).Dan, .Fld(fldId.HENK_YMD_Max).Retu, PI_Bd(ii).HENK_YMD_Max, False)      'ADD 2013/02/07 売上修正 返品数不備
                    SetCellValue_Decimal(spd1_Main, r_base + .Fld(fldId.HENK_SUR_Total).Dan, .Fld(fldId.HENK_SUR_Total).Retu, PI_Bd(ii).HENK_SUR_Total, False)  'ADD 2013/02/08 売上修正 返品数反映無し
                    SetCellValue_Integer(spd1_Main, r_base + .Fld(fldId.MEI_SEQ).Dan, .Fld(fldId.MEI_SEQ).Retu, PI_Bd(ii).MEI_SEQ, False)               'ADD 2013/02/07 売上修正 返品数不備
                    SetCellValue_String(spd1_Main, r_base + .Fld(fldId.KAZEI_CD).Dan, .Fld(fldId.KAZEI_CD).Retu, PI_Bd(ii).KAZEI_CD, False)             'ADD 2013/02/07 KAZEI_CDをセットしないと登録されない
                    SetCellValue_String(spd1_Main, r_base + .Fld(fldId.KAZEI_RM).Dan, .Fld(fldId.KAZEI_RM).Retu, PI_Bd(ii).KAZEI_RM, False)             'ADD 2013/02/07 KAZEI_RMもセットしたほうが親切
                    SetCellValue_Integer(spd1_Main, r_base + .Fld(fldId.ZEIRIT).Dan, .Fld(fldId.ZEIRIT).Retu, PI_Bd(ii).ZEIRIT, False)                  'ADD 2013/02/07
                    SetCellValue_Decimal(spd1_Main, r_base + .Fld(fldId.ZEIOFF).Dan, .Fld(fldId.ZEIOFF).Retu, PI_Bd(ii).ZEIOFF, False)                  'ADD 2013/02/08
                    ' Zeroing ZEI here pairs with the IKKATUZEI amount written above for the same
                    ' DEN_NO value.
                    If m_UriNew.DEN_NO = 999999999 Then                                                                               'UPD 2013/02/08 新規モードの場合は未消費税に0をセットする
                        SetCellValue_Decimal(spd1_Main, r_base + .Fld(fldId.ZEI).Dan, .Fld(fldId.ZEI).Retu, 0, False)
                    Else
                        SetCellValue_Decimal(spd1_Main, r_base + .Fld(fldId.ZEI).Dan, .Fld(fldId.ZEI).Retu, PI_Bd(ii).ZEI, False)
                    End If
                    SetCellValue_Decimal(spd1_Main, r_base + .Fld(fldId.GEN_ZEIOFF).Dan, .Fld(fldId.GEN_ZEIOFF).Retu, PI_Bd(ii).GEN_ZEIOFF, False)      'ADD 2019/10/01 軽減税率
                    SetCellValue_Decimal(spd1_Main, r_base + .Fld(fldId.GEN_ZEI).Dan, .Fld(fldId.GEN_ZEI).Retu, PI_Bd(ii).GEN_ZEI, False)               'ADD 2019/10/01 軽減税率
                    SetCellValue_Integer(spd1_Main, r_base + .Fld(fldId.SIR_DATA_NO).Dan, .Fld(fldId.SIR_DATA_NO).Retu, PI_Bd(ii).SIR_DATA_NO, False)    'ADD 2013/02/08 共通 シリアル対象の返品処理が残る
                    SetCellValue_Integer(spd1_Main, r_base + .Fld(fldId.SyukkaCnt_Other).Dan, .Fld(fldId.SyukkaCnt_Other).Retu, PI_Bd(ii).SyukkaCnt_Other, False)   'ADD 2013/02/13 他の出荷済数を持つ場合は、合計出荷数の集計をスプレッドから行う(++でスプレッドの'出荷済'は初期化する)
                    SetCellValue_Decimal(spd1_Main, r_base + .Fld(fldId.SyukkaSur_Other).Dan, .Fld(fldId.SyukkaSur_Other).Retu, PI_Bd(ii).SyukkaSur_Other, False)           'ADD 2013/02/13     
                    SetCellValue_Decimal(spd1_Main, r_base + .Fld(fldId.SyukkaKin_Other).Dan, .Fld(fldId.SyukkaKin_Other).Retu, PI_Bd(ii).SyukkaKin_Other, False)           'ADD 2013/02/13     
                    SetCellValue_Decimal(spd1_Main, r_base + .Fld(fldId.JyuSur).Dan, .Fld(fldId.JyuSur).Retu, PI_Bd(ii).JyuSur, False)          'ADD 2013/02/19 受注数自動反映処理
                    SetCellValue_Decimal(spd1_Main, r_base + .Fld(fldId.JyuKin).Dan, .Fld(fldId.JyuKin).Retu, PI_Bd(ii).JyuKin, False)          'ADD 2013/02/19 受注数自動反映処理
                    SetCellValue_String(spd1_Main, r_base + .Fld(fldId.Hin_JIGYOU_CD).Dan, .Fld(fldId.Hin_JIGYOU_CD).Retu, PI_Bd(ii).Hin_JIGYOU_CD, False)          'ADD 2015/04/22
                    SetCellValue_Decimal(spd1_Main, r_base + .Fld(fldId.Hin_TANI_JUR).Dan, .Fld(fldId.Hin_TANI_JUR).Retu, PI_Bd(ii).Hin_TANI_JUR, False)            'ADD 2015/04/22
                    SetCellValue_Decimal(spd1_Main, r_base + .Fld(fldId.Hin_HGEN_TNK_NUKI_RENT).Dan, .Fld(fldId.Hin_HGEN_TNK_NUKI_RENT).Retu, PI_Bd(ii).Hin_HGEN_TNK_NUKI_RENT, False)    'ADD 2015/04/22
                    SetCellValue_Decimal(spd1_Main, r_base + .Fld(fldId.Hin_MESSON_TNK_NUKI).Dan, .Fld(fldId.Hin_MESSON_TNK_NUKI).Retu, PI_Bd(ii).Hin_MESSON_TNK_NUKI, False)        'ADD 2015/04/22
                    SetCellValue_Decimal(spd1_Main, r_base + .Fld(fldId.Hin_MESSON_TNK_KOMI).Dan, .Fld(fldId.Hin_MESSON_TNK_KOMI).Retu, PI_Bd(ii).Hin_MESSON_TNK_KOMI, False)        'ADD 2015/04/22
                    SetCellValue_Integer(spd1_Main, r_base + .Fld(fldId.Hin_ZAIKO_YOUHI).Dan, .Fld(fldId.Hin_ZAIKO_YOUHI).Retu, PI_Bd(ii).Hin_ZAIKO_YOUHI, False)             'ADD 2015/04/22
                    SetCellValue_Integer(spd1_Main, r_base + .Fld(fldId.Hin_GENKA_HOU).Dan, .Fld(fldId.Hin_GENKA_HOU).Retu, PI_Bd(ii).Hin_GENKA_HOU, False)                   'ADD 2015/04/22
                    SetCellValue_Decimal(spd1_Main, r_base + .Fld(fldId.GenTnk_Standard).Dan, .Fld(fldId.GenTnk_Standard).Retu, PI_Bd(ii).GenTnk_Standard, False)    'ADD 2015/04/22 
                    SetCellValue_Decimal(spd1_Main, r_base + .Fld(fldId.GenTnk_LastSir).Dan, .Fld(fldId.GenTnk_LastSir).Retu, PI_Bd(ii).GenTnk_LastSir, False)    'ADD 2015/04/22 
                    SetCellValue_Decimal(spd1_Main, r_base + .Fld(fldId.GenTnk_SoukoAvg).Dan, .Fld(fldId.GenTnk_SoukoAvg).Retu, PI_Bd(ii).GenTnk_SoukoAvg, False)    'ADD 2015/04/22 
                    SetCellValue_Integer(spd1_Main, r_base + .Fld(fldId.SET_OYAKO_FL).Dan, .Fld(fldId.SET_OYAKO_FL).Retu, PI_Bd(ii).SET_OYAKO_FL, False)          'ADD 2015/04/23

                    'ADD 2015/05/01 START
                    '--------------------
                    'セットの場合、セット子の伝区、数量をセットする
                    '--------------------
                    If PI_Bd(ii).SET_OYAKO_FL <> genmSetOyakoFl.Ko Then
                        ' Parent and ordinary rows refresh retc_s with their own code, while a
                        ' child row skips this and reuses the closest earlier non-child code. For
                        ' example, a parent with DENKU_CD A followed by two children with B writes
                        ' A into SET_OYA_DENKU_CD on all three rows.
                        retc_s = PI_Bd(ii).DENKU_CD
                    End If
                    SetCellValue_String(spd1_Main, r_base + .Fld(fldId.SET_OYA_DENKU_CD).Dan, .Fld(fldId.SET_OYA_DENKU_CD).Retu, retc_s, False)

                    If PI_Bd(ii).SET_OYAKO_FL <> genmSetOyakoFl.Ko Then
                        ' Quantity is carried forward the same way: a parent with SUR 5 followed
                        ' by children with SUR 2 and 3 writes 5 into SET_OYA_SUR on all three
                        ' rows.
                        RN_SYUK = PI_Bd(ii).SUR
                    End If
                    SetCellValue_Decimal(spd1_Main, r_base + .Fld(fldId.SET_OYA_SUR).Dan, .Fld(fldId.SET_OYA_SUR).Retu, RN_SYUK, False)

                    ' Unlike the two fields above, SET_OYA_HIN_SYU_CD takes each row's own
                    ' HIN_SYU_CD, child rows included.
                    SetCellValue_String(spd1_Main, r_base + .Fld(fldId.SET_OYA_HIN_SYU_CD).Dan, .Fld(fldId.SET_OYA_HIN_SYU_CD).Retu, PI_Bd(ii).HIN_SYU_CD, False)
                    If PI_Bd(ii).SET_OYAKO_FL <> genmSetOyakoFl.Ko Then
                        ' Child rows skip this write, so their SET_OYA_HIN_SYU_BNR keeps whatever
                        ' value the newly added row had.
                        SetCellValue_Integer(spd1_Main, r_base + .Fld(fldId.SET_OYA_HIN_SYU_BNR).Dan, .Fld(fldId.SET_OYA_HIN_SYU_BNR).Retu, PI_Bd(ii).HIN_SYU_BNR, False)
                    End If
                    ' SET_MEI_SEQ is copied unchanged for every row type.
                    SetCellValue_Integer(spd1_Main, r_base + .Fld(fldId.SET_OYA_MEI_SEQ).Dan, .Fld(fldId.SET_OYA_MEI_SEQ).Retu, PI_Bd(ii).SET_MEI_SEQ, False)

                    If PI_Bd(ii).SET_OYAKO_FL = genmSetOyakoFl.Oya Then
                        ' Each parent draws the next key, and the children after it reuse that
                        ' key, so SET_OYA_MEI_KEY groups a set; ordinary rows get 0. Starting from
                        ' 0, the sequence parent, child, child, plain, parent gives keys 1, 1, 1,
                        ' 0, 2. The counter is not reset in this method, so keys continue from
                        ' whatever the field held before the call.
                        m_SetOyaMaxSeq += 1
                        SetCellValue_Integer(spd1_Main, r_base + .Fld(fldId.SET_OYA_MEI_KEY).Dan, .Fld(fldId.SET_OYA_MEI_KEY).Retu, m_SetOyaMaxSeq, False)
                    ElseIf PI_Bd(ii).SET_OYAKO_FL = genmSetOyakoFl.Ko Then
                        SetCellValue_Integer(spd1_Main, r_base + .Fld(fldId.SET_OYA_MEI_KEY).Dan, .Fld(fldId.SET_OYA_MEI_KEY).Retu, m_SetOyaMaxSeq, False)
                    Else
                        SetCellValue_Integer(spd1_Main, r_base + .Fld(fldId.SET_OYA_MEI_KEY).Dan, .Fld(fldId.SET_OYA_MEI_KEY).Retu, 0, False)
                    End If
                    'ADD 2015/05/01 END

                    '行削除許可で、かつ、新規処理でない場合
                    If m_GamenKyoka.RowDel = True AndAlso m_UriNew.DEN_NO <> 999999999 Then
                        ' Deletion is offered only when row deletion is permitted and DEN_NO is
                        ' not 999999999.
                        spd1_Main.Cells(r_base + .Fld(fldId.DelChk).Dan, .Fld(fldId.DelChk).Retu).Locked = False
                        SetCellState_Editable(spd1_Main, r_base + .Fld(fldId.DelChk).Dan, .Fld(fldId.DelChk).Retu, True)

                        '2015/02/25-----------

                        ''ADD 2013/06/21 セット伝票 START
                        '-------------------
                        '親伝票でセットの場合、同一のセットの親に訂正伝票がある場合、行削除と商品属性の変更を不可にする
                        '-------------------
                        If (PI_Bd(ii).SET_OYAKO_FL = genmSetOyakoFl.Oya OrElse PI_Bd(ii).SET_OYAKO_FL = genmSetOyakoFl.Ko) AndAlso _
                            SameOyaHenkUmuCheck(PI_Bd, ii) = True Then
                            ' For a set parent or child, a True result from SameOyaHenkUmuCheck
                            ' over the whole list at index ii overrides the unlock above and makes
                            ' the delete check non-editable again, while Locked stays False.
                            spd1_Main.Cells(r_base + .Fld(fldId.DelChk).Dan, .Fld(fldId.DelChk).Retu).Locked = False
                            SetCellState_Editable(spd1_Main, r_base + .Fld(fldId.DelChk).Dan, .Fld(fldId.DelChk).Retu, False)

                        End If
                        ''ADD 2013/06/21 セット伝票 END

                        '--------------------------------
                        '------------삭제막음 2015/02/25
                        '--------------------

                    Else
                        '2015/02/25-----------
                        spd1_Main.Cells(r_base + .Fld(fldId.DelChk).Dan, .Fld(fldId.DelChk).Retu).Locked = True
                        ' Without delete permission, or with DEN_NO at 999999999, the delete check
                        ' is both locked and non-editable.
                        SetCellState_Editable(spd1_Main, r_base + .Fld(fldId.DelChk).Dan, .Fld(fldId.DelChk).Retu, False)
                        '---------------------
                    End If

                    '編集状態にする
                    SpdSetCellState_OneLine(r_base)

                Next ii

            End With

            '行追加許可の場合
            If m_GamenKyoka.RowAdd Then
                ' The blank input row is appended after the data rows, so when editing is not
                ' allowed the read-only pass below covers it too.
                SpdAddNewRow(spd1_Main.RowCount)
            End If

            '内容編集可で無い場合はスプレッド上とり得る全てのセルを使用不可にする
            If Not m_GamenKyoka.EditValue Then
                With spd1_Main
                    ' The guard skips the range call on an empty grid, where RowCount - 1 would be
                    ' -1. Every displayed column from 0 to ColCnt_Dsp - 1 on every row is locked
                    ' and set to UnEditable_Skip, which overrides the per-row states set in the
                    ' loop.
                    If .RowCount > 0 Then
                        '読込専用にする
                        .Cells(0, 0, .RowCount - 1, m_SpdInfo.ColCnt_Dsp - 1).Locked = True
                        '操作不能セルにする
                        SetCellState(spd1_Main, 0, 0, .RowCount - 1, m_SpdInfo.ColCnt_Dsp - 1, genmCellState.UnEditable_Skip)
                    End If
                End With
            End If

            '2015/02/25--------------
            ''UPD 2013/06/21 セット伝票 START
            If spd1_Main.RowCount > 0 Then
                ' Focus handling runs whenever the grid has rows, which includes an empty list
                ' that still got the blank input row.
                With spd1
                    Dim RN_r As Integer
                    Dim RN_c As Integer

                    ' Starts at the first cell past any frozen rows and columns; with nothing
                    ' frozen this is cell (0, 0).
                    RN_r = 0
                    RN_c = 0
                    With .ActiveSheet
                        If .FrozenRowCount > 0 Then
                            RN_r = .FrozenRowCount
                        End If
                        If .FrozenColumnCount > 0 Then
                            RN_c = .FrozenColumnCount
                        End If
                        ' The active cell is set on the active sheet, and ShowActiveCell on the
                        ' control then scrolls it to the top-left of the view.
                        .SetActiveCell(RN_r, RN_c)
                    End With
                    .ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Top, FarPoint.Win.Spread.HorizontalPosition.Left)
                    ' SearchNextCell scans from (0, 0) with NextEditableNoSkip and writes its
                    ' result into the shared m_curRow and m_curCol. The following lines activate
                    ' that cell, scroll it into view and open its editor.
                    SearchNextCell(m_SpdInfo, .ActiveSheet, 0, 0, SpdComm2.SearchDirection.NextEditableNoSkip, m_curRow, m_curCol)
                    .ActiveSheet.SetActiveCell(m_curRow, m_curCol)
                    .ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Top, FarPoint.Win.Spread.HorizontalPosition.Left)
                    '---------------------
                    ShowEditor(m_curRow, m_curCol, False, False)

                End With
            End If
            ''UPD 2013/06/21 セット伝票 END

            SetSpdFromList = 0

        Catch ex As Exception
            ' Frame 0 of a fresh stack trace is this method, so the message names this class and
            ' SetSpdFromList after the exception text; the return value stays -255.
            Dim trc As System.Diagnostics.StackFrame = New Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                                      trc.GetMethod().ReflectedType.ToString & vbCrLf & _
                                      trc.GetMethod().Name
        End Try

    End Function

#End Region

End Class
