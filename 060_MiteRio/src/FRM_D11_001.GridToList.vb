' Reads the main sheet (spd1_Main) back into the new sales detail list m_UriNew.Bd, treating each
' group of m_SpdInfo.DanSuu rows as one detail record. Each group is matched to the previously
' loaded list m_UriOld.Bd through the MEI_SEQ value held in the grid. ReadSpdToList reads every
' editable field and marks each record to be added, updated, deleted or skipped.
' ReadSpdToList_IkkatuZei handles the lump-tax layout: every group must already exist in m_UriOld,
' only a few fields and the tax amount are taken from the grid, and every record is marked as an
' update. Both functions return 0 on success, or -255 with a message in PO_ErrMsg, and both expect
' m_UriOld and the m_SpdInfo layout to be set up before they are called.
Option Strict Off
Option Explicit On

Imports FarPoint.Win.Spread.CellType
Imports FarPoint.Win.Spread
Imports FarPoint.Win
Imports GrapeCity.Win.Editors
Imports GrapeCity.Win.Editors.Fields
Imports GrapeCity.Spreadsheet
Imports FarPoint.CalcEngine

Partial Public Class FRM_D11_001
    Inherits FRM_COM01_001

#Region "ファンクション"

#Region "SPDデータ設定関数"
#Region "SPDデータの内容をクラス[売上]へ読込"
    ''' <summary>
    ''' SPDデータの内容をクラス変数[売上]へ読込
    ''' </summary>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    ''' <remarks>FRM_D11_001内部データを参照する</remarks>
    Private Function ReadSpdToList(ByRef PO_ErrMsg As String) As Integer
        Dim RtnInt As Integer
        ' The return value starts as -255, so each Exit Function taken before the final assignment
        ' reports failure to the caller.
        ReadSpdToList = -255

        Dim W_Dan As Integer
        Dim W_IX As Integer
        Dim W_Dan2 As Integer

        '売上 --> 変更
        Dim W_Uri As CLS_D11_Uri.gtypUriBd

        Try
            PO_ErrMsg = ""
            ' The new list is rebuilt from empty on every call, so calling again does not append
            ' duplicates; after a failure it holds only the groups read before the error.
            m_UriNew.Bd.Clear()

            '先頭の段から順番に見て行く ⇒ データの取込み
            W_Dan2 = spd1_Main.RowCount - 1

            If m_GamenKyoka.RowAdd = True Then                          '追加可能?
                ' When rows may be added, the last DanSuu rows are the blank entry group and are
                ' excluded from the read range.
                W_Dan2 = W_Dan2 - m_SpdInfo.DanSuu                  '最終仮段の先頭を指す
            End If
            With m_SpdInfo
                ' With DanSuu=2 and RowCount=8 and RowAdd on, W_Dan2 is 7-2=5, the upper bound is
                ' 5-2+1=4, and groups start at rows 0, 2 and 4, skipping rows 6-7. With RowAdd
                ' off, the bound is 6 and four groups are read. With only the blank group present
                ' (RowCount=2), the bound is -2, the loop never runs, and the function returns 0
                ' with an empty list.
                For W_Dan = 0 To W_Dan2 - .DanSuu + 1 Step .DanSuu
                    '端数キーの読込み
                    W_IX = SpdComm.GetCellValue_Integer(spd1_Main, W_Dan + .Fld(fldId.MEI_SEQ).Dan, .Fld(fldId.MEI_SEQ).Retu)

                    ' MEI_SEQ 0 marks a group that was never saved, so it starts from a freshly
                    ' initialized record. A nonzero value must match a record in the old list,
                    ' which supplies every field the grid does not overwrite.
                    If W_IX = 0 Then
                        'オブジェクトの新しいインスタンスを作成する
                        W_Uri.Initialize()
                    Else
                        '変更前のデータから該当の端数キーの枝番号を見つける
                        RtnInt = -1
                        ' This is a linear search for the first old record with the same MEI_SEQ;
                        ' if the old list holds duplicates, later ones are never used.
                        For W_Idx As Integer = 0 To m_UriOld.Bd.Count - 1 Step 1
                            If m_UriOld.Bd(W_Idx).MEI_SEQ = W_IX Then
                                RtnInt = W_Idx
                                Exit For
                            End If
                        Next
                        ' If a grid group carries a MEI_SEQ that is missing from the old list,
                        ' reading stops with an error instead of adding it as a new record.
                        If RtnInt = -1 Then
                            PO_ErrMsg = "明細内容の読み込み処理でエラーが発生しました。" + vbCrLf + _
                                        "明細SEQ＝" + CStr(W_IX) + "のデータが読み込み時のリスト内に見つかりません。"
                            Exit Function
                        End If
                        W_Uri = m_UriOld.Bd(RtnInt)
                    End If

                    '選択[chk]------------------------------------------------------
                    W_Uri.DelChk = SpdComm.GetCellValue_Boolean(spd1_Main, W_Dan + .Fld(fldId.DelChk).Dan, .Fld(fldId.DelChk).Retu)

                    'No.-----------------------------------------------------------
                    '枝番No(自動計算) 読込み時の枝番を行NO扱いとする(2)
                    With spd1_Main.RowHeader.Cells(W_Dan, 0)
                        ' The line number comes from the row header of the group's first row; a
                        ' non-numeric header gives 0.
                        If IsNumeric(.Value) = True Then
                            W_Uri.LINE_NO = CInt(.Value)
                        Else
                            W_Uri.LINE_NO = 0
                        End If
                    End With

                    '受注データ番号
                    W_Uri.JDATA_NO = SpdComm.GetCellValue_Integer(spd1_Main, W_Dan + .Fld(fldId.JDATA_NO).Dan, .Fld(fldId.JDATA_NO).Retu)

                    '受注No
                    W_Uri.JYU_NO = SpdComm.GetCellValue_String(spd1_Main, W_Dan + .Fld(fldId.JYU_NO).Dan, .Fld(fldId.JYU_NO).Retu)


                    '受注センター
                    W_Uri.CNTER_Jyu = SpdComm.GetCellValue_Integer(spd1_Main, W_Dan + .Fld(fldId.JCNTER).Dan, .Fld(fldId.JCNTER).Retu)

                    '受注明細SEQ
                    W_Uri.JMEI_SEQ = SpdComm.GetCellValue_Integer(spd1_Main, W_Dan + .Fld(fldId.JMEI_SEQ).Dan, .Fld(fldId.JMEI_SEQ).Retu)

                    '受注行No
                    W_Uri.JLINE_NO = SpdComm.GetCellValue_Integer(spd1_Main, W_Dan + .Fld(fldId.JLINE_NO).Dan, .Fld(fldId.JLINE_NO).Retu)

                    '伝区 CD
                    W_Uri.DENKU_CD = SpdComm.GetCellValue_String(spd1_Main, W_Dan + .Fld(fldId.DENKU_CD).Dan, .Fld(fldId.DENKU_CD).Retu)
                    '伝区 名
                    W_Uri.DENKU_RM = SpdComm.GetCellValue_String(spd1_Main, W_Dan + .Fld(fldId.DENKU_RM).Dan, .Fld(fldId.DENKU_RM).Retu)
                    '単価参照区分
                    RtnInt = FK07.FK07_GetDenkuIdx(m_DenkuUri, W_Uri.DENKU_CD)
                    ' TANKA_UPD_FL is not a grid column; it is taken from the m_DenkuUri entry
                    ' whose index FK07_GetDenkuIdx returns for the category code just read.
                    W_Uri.TANKA_UPD_FL = m_DenkuUri(RtnInt).TANKA_UPD_FL

                    '出荷区分FL
                    W_Uri.SYUKKA_FL = SpdComm.GetCellValue_Integer(spd1_Main, W_Dan + .Fld(fldId.SYUKKA_FL).Dan, .Fld(fldId.SYUKKA_FL).Retu)
                    '品   CD
                    W_Uri.HIN_CD = SpdComm.GetCellValue_String(spd1_Main, W_Dan + .Fld(fldId.HIN_CD).Dan, .Fld(fldId.HIN_CD).Retu)
                    '品    名1
                    W_Uri.HIN_NM1 = SpdComm.GetCellValue_String(spd1_Main, W_Dan + .Fld(fldId.HIN_NM1).Dan, .Fld(fldId.HIN_NM1).Retu)
                    '規   格
                    W_Uri.KIKAKU = SpdComm.GetCellValue_String(spd1_Main, W_Dan + .Fld(fldId.KIKAKU).Dan, .Fld(fldId.KIKAKU).Retu)
                    '倉庫ｺｰﾄﾞ
                    If gunyUSE_SOUKO = genmKyokaKbn.Ari Then
                        ' The warehouse fields are read only when warehouse use is enabled;
                        ' otherwise they keep the old record's values, or the initialized values
                        ' for a new record.
                        W_Uri.SOUKO_CD = SpdComm.GetCellValue_String(spd1_Main, W_Dan + .Fld(fldId.SOUKO_CD).Dan, .Fld(fldId.SOUKO_CD).Retu)
                        '倉庫名
                        W_Uri.SOUKO_RM = SpdComm.GetCellValue_String(spd1_Main, W_Dan + .Fld(fldId.SOUKO_RM).Dan, .Fld(fldId.SOUKO_RM).Retu)
                        '倉庫区分
                        W_Uri.Sou_SOUKO_KBN = SpdComm.GetCellValue_Integer(spd1_Main, W_Dan + .Fld(fldId.Sou_SOUKO_KBN).Dan, .Fld(fldId.Sou_SOUKO_KBN).Retu)
                    End If
                    '品種CD
                    W_Uri.HIN_SYU_CD = SpdComm.GetCellValue_String(spd1_Main, W_Dan + .Fld(fldId.HIN_SYU_CD).Dan, .Fld(fldId.HIN_SYU_CD).Retu)
                    '品種名
                    W_Uri.HIN_SYU_RM = SpdComm.GetCellValue_String(spd1_Main, W_Dan + .Fld(fldId.HIN_SYU_RM).Dan, .Fld(fldId.HIN_SYU_RM).Retu)
                    '品種呼名区分
                    W_Uri.HIN_SYU_BNR = SpdComm.GetCellValue_Integer(spd1_Main, W_Dan + .Fld(fldId.HIN_SYU_BNR).Dan, .Fld(fldId.HIN_SYU_BNR).Retu)

                    '数量
                    W_Uri.SUR = SpdComm.GetCellValue_Decimal(spd1_Main, W_Dan + .Fld(fldId.SUR).Dan, .Fld(fldId.SUR).Retu)
                    '単位　名
                    W_Uri.TANI_NM = SpdComm.GetCellValue_String(spd1_Main, W_Dan + .Fld(fldId.TANI_NM).Dan, .Fld(fldId.TANI_NM).Retu)

                    '出荷終了予定日(納品期限)
                    W_Uri.MEI_END_YMD = SpdComm.GetCellValue_Date(spd1_Main, W_Dan + .Fld(fldId.MEI_END_YMD).Dan, .Fld(fldId.MEI_END_YMD).Retu)

                    '期間
                    W_Uri.KIKAN = SpdComm.GetCellValue_String(spd1_Main, W_Dan + .Fld(fldId.KIKAN).Dan, .Fld(fldId.KIKAN).Retu)

                    '原単価
                    W_Uri.GENTANKA = SpdComm.GetCellValue_Decimal(spd1_Main, W_Dan + .Fld(fldId.GENTANKA).Dan, .Fld(fldId.GENTANKA).Retu)
                    '原価
                    W_Uri.GENKA = SpdComm.GetCellValue_Decimal(spd1_Main, W_Dan + .Fld(fldId.GENKA).Dan, .Fld(fldId.GENKA).Retu)
                    '単価
                    W_Uri.TANKA = SpdComm.GetCellValue_Decimal(spd1_Main, W_Dan + .Fld(fldId.TANKA).Dan, .Fld(fldId.TANKA).Retu)
                    '金額
                    W_Uri.KIN = SpdComm.GetCellValue_Decimal(spd1_Main, W_Dan + .Fld(fldId.KIN).Dan, .Fld(fldId.KIN).Retu)

                    '備考
                    W_Uri.BIKOU = SpdComm.GetCellValue_String(spd1_Main, W_Dan + .Fld(fldId.BIKOU).Dan, .Fld(fldId.BIKOU).Retu)
                    '備考2
                    W_Uri.BIKOU2 = SpdComm.GetCellValue_String(spd1_Main, W_Dan + .Fld(fldId.BIKOU2).Dan, .Fld(fldId.BIKOU2).Retu)

                    '仕入先CD
                    W_Uri.SIRSK_CD = SpdComm.GetCellValue_String(spd1_Main, W_Dan + .Fld(fldId.SIRSK_CD).Dan, .Fld(fldId.SIRSK_CD).Retu)
                    '仕入先名
                    W_Uri.SIRSK_RM = SpdComm.GetCellValue_String(spd1_Main, W_Dan + .Fld(fldId.SIRSK_RM).Dan, .Fld(fldId.SIRSK_RM).Retu)


                    '構成数量
                    W_Uri.KOUSEI_SUR = SpdComm.GetCellValue_Decimal(spd1_Main, W_Dan + .Fld(fldId.KOUSEI_SUR).Dan, .Fld(fldId.KOUSEI_SUR).Retu)

                    'チェック区分
                    If SpdComm.GetCellValue_Boolean(spd1_Main, W_Dan + .Fld(fldId.CHECK_MK).Dan, .Fld(fldId.CHECK_MK).Retu) = True Then
                        ' The grid checkbox is stored as 1 when checked and 0 otherwise.
                        W_Uri.CHECK_MK = 1
                    Else
                        W_Uri.CHECK_MK = 0
                    End If

                    'HANDY有りの場合、HANDY端末での作業の有無を更新内容にセットする
                    With .Fld(fldId.MEI_SYUKKA_KENPIN_FL)
                        ' With the handheld option on, the inspection flag follows the grid. A
                        ' checked cell gives Sumi. An unchecked but editable cell gives Mi. An
                        ' unchecked locked cell gives NotNeed.
                        If gunyHANDY_OPTION = genmHandyOption.Ari Then
                            If SpdComm.GetCellValue_Boolean(spd1_Main, W_Dan + .Dan, .Retu) = True Then
                                W_Uri.MEI_SYUKKA_KENPIN_FL = genmSyukkaKenpinFl.Sumi
                            Else
                                If SpdComm.GetCellState_Editable(spd1_Main, W_Dan + .Dan, .Retu) = True Then
                                    W_Uri.MEI_SYUKKA_KENPIN_FL = genmSyukkaKenpinFl.Mi
                                Else
                                    W_Uri.MEI_SYUKKA_KENPIN_FL = genmSyukkaKenpinFl.NotNeed
                                End If
                            End If
                        Else
                            ' Without the handheld option, the flag is derived from data. Only
                            ' these seven category codes can become Sumi; every other code gives
                            ' NotNeed.
                            If W_Uri.DENKU_CD = "510" OrElse W_Uri.DENKU_CD = "513" OrElse _
                                W_Uri.DENKU_CD = "520" OrElse W_Uri.DENKU_CD = "523" OrElse _
                                W_Uri.DENKU_CD = "530" OrElse W_Uri.DENKU_CD = "533" OrElse _
                                W_Uri.DENKU_CD = "591" Then
                                ' Sumi requires all three of these: a non-blank warehouse code, a
                                ' warehouse category other than ZaikoNotNeed, and a set flag other
                                ' than Oya. SET_OYAKO_FL is still the old record's or initialized
                                ' value here, because the grid value is read further down.
                                If W_Uri.SOUKO_CD.Trim <> "" AndAlso W_Uri.Sou_SOUKO_KBN <> genmSoukoKbn.ZaikoNotNeed AndAlso _
                                                                                    W_Uri.SET_OYAKO_FL <> genmSetOyakoFl.Oya Then
                                    '在庫管理区分が「する」で、倉庫の入力がある明細と売上系明細の場合は必ず出荷検品済としてセットする.
                                    W_Uri.MEI_SYUKKA_KENPIN_FL = genmSyukkaKenpinFl.Sumi
                                Else
                                    W_Uri.MEI_SYUKKA_KENPIN_FL = genmSyukkaKenpinFl.NotNeed
                                End If
                            Else
                                W_Uri.MEI_SYUKKA_KENPIN_FL = genmSyukkaKenpinFl.NotNeed
                            End If

                        End If
                    End With

                    '変換 終了予定日(納品期限)(小)
                    W_Uri.HENK_YMD_Min = SpdComm.GetCellValue_Date(spd1_Main, W_Dan + .Fld(fldId.HENK_YMD_Min).Dan, .Fld(fldId.HENK_YMD_Min).Retu)
                    '変換 終了予定日(納品期限)(大)
                    W_Uri.HENK_YMD_Max = SpdComm.GetCellValue_Date(spd1_Main, W_Dan + .Fld(fldId.HENK_YMD_Max).Dan, .Fld(fldId.HENK_YMD_Max).Retu)
                    '変換 数量合計
                    W_Uri.HENK_SUR_Total = SpdComm.GetCellValue_Decimal(spd1_Main, W_Dan + .Fld(fldId.HENK_SUR_Total).Dan, .Fld(fldId.HENK_SUR_Total).Retu)

                    '明細SEQ
                    W_Uri.MEI_SEQ = SpdComm.GetCellValue_Integer(spd1_Main, W_Dan + .Fld(fldId.MEI_SEQ).Dan, .Fld(fldId.MEI_SEQ).Retu)

                    '課税区分CD
                    W_Uri.KAZEI_CD = SpdComm.GetCellValue_String(spd1_Main, W_Dan + .Fld(fldId.KAZEI_CD).Dan, .Fld(fldId.KAZEI_CD).Retu)
                    '課税区分名
                    W_Uri.KAZEI_RM = SpdComm.GetCellValue_String(spd1_Main, W_Dan + .Fld(fldId.KAZEI_RM).Dan, .Fld(fldId.KAZEI_RM).Retu)

                    '税率
                    W_Uri.ZEIRIT = SpdComm.GetCellValue_Integer(spd1_Main, W_Dan + .Fld(fldId.ZEIRIT).Dan, .Fld(fldId.ZEIRIT).Retu)
                    '消費税率変更時の税込金額
                    W_Uri.ZEIOFF = SpdComm.GetCellValue_Decimal(spd1_Main, W_Dan + .Fld(fldId.ZEIOFF).Dan, .Fld(fldId.ZEIOFF).Retu)
                    '消費税額
                    W_Uri.ZEI = SpdComm.GetCellValue_Decimal(spd1_Main, W_Dan + .Fld(fldId.ZEI).Dan, .Fld(fldId.ZEI).Retu)
                    'WS_一括消費税額ｸﾘｱ
                    W_Uri.IKKATUZEI = 0
                    '軽減税率変更時の消費税額
                    W_Uri.GEN_ZEIOFF = SpdComm.GetCellValue_Decimal(spd1_Main, W_Dan + .Fld(fldId.GEN_ZEIOFF).Dan, .Fld(fldId.GEN_ZEIOFF).Retu)
                    '軽減消費税額
                    W_Uri.GEN_ZEI = SpdComm.GetCellValue_Decimal(spd1_Main, W_Dan + .Fld(fldId.GEN_ZEI).Dan, .Fld(fldId.GEN_ZEI).Retu)

                    '出荷数量(売上以外)
                    W_Uri.SyukkaCnt_Other = SpdComm.GetCellValue_Integer(spd1_Main, W_Dan + .Fld(fldId.SyukkaCnt_Other).Dan, .Fld(fldId.SyukkaCnt_Other).Retu)
                    '出荷数量(売上以外)
                    W_Uri.SyukkaSur_Other = SpdComm.GetCellValue_Decimal(spd1_Main, W_Dan + .Fld(fldId.SyukkaSur_Other).Dan, .Fld(fldId.SyukkaSur_Other).Retu)
                    '出荷金額(売上以外)
                    W_Uri.SyukkaKin_Other = SpdComm.GetCellValue_Decimal(spd1_Main, W_Dan + .Fld(fldId.SyukkaKin_Other).Dan, .Fld(fldId.SyukkaKin_Other).Retu)

                    '受注数量
                    W_Uri.JyuSur = SpdComm.GetCellValue_Decimal(spd1_Main, W_Dan + .Fld(fldId.JyuSur).Dan, .Fld(fldId.JyuSur).Retu)
                    '受注金額
                    W_Uri.JyuKin = SpdComm.GetCellValue_Decimal(spd1_Main, W_Dan + .Fld(fldId.JyuKin).Dan, .Fld(fldId.JyuKin).Retu)
                    '品目事業CD(請求の為、品テーブル項目セットのみ)
                    W_Uri.Hin_JIGYOU_CD = SpdComm.GetCellValue_String(spd1_Main, W_Dan + .Fld(fldId.Hin_JIGYOU_CD).Dan, .Fld(fldId.Hin_JIGYOU_CD).Retu)
                    '品単位重量(請求の為、品テーブル項目セットのみ)
                    W_Uri.Hin_TANI_JUR = SpdComm.GetCellValue_Decimal(spd1_Main, W_Dan + .Fld(fldId.Hin_TANI_JUR).Dan, .Fld(fldId.Hin_TANI_JUR).Retu)
                    '品原価(減価償却抜きレンタル)(請求の為、品テーブル項目セットのみ)
                    W_Uri.Hin_HGEN_TNK_NUKI_RENT = SpdComm.GetCellValue_Decimal(spd1_Main, W_Dan + .Fld(fldId.Hin_HGEN_TNK_NUKI_RENT).Dan, .Fld(fldId.Hin_HGEN_TNK_NUKI_RENT).Retu)
                    '品売価(税抜)(請求の為、品テーブル項目セットのみ)
                    W_Uri.Hin_MESSON_TNK_NUKI = SpdComm.GetCellValue_Decimal(spd1_Main, W_Dan + .Fld(fldId.Hin_MESSON_TNK_NUKI).Dan, .Fld(fldId.Hin_MESSON_TNK_NUKI).Retu)
                    '品売価(税込)(請求の為、品テーブル項目セットのみ)
                    W_Uri.Hin_MESSON_TNK_KOMI = SpdComm.GetCellValue_Decimal(spd1_Main, W_Dan + .Fld(fldId.Hin_MESSON_TNK_KOMI).Dan, .Fld(fldId.Hin_MESSON_TNK_KOMI).Retu)
                    '品在庫要否区分(請求の為、品テーブル項目セットのみ)
                    W_Uri.Hin_ZAIKO_YOUHI = SpdComm.GetCellValue_Integer(spd1_Main, W_Dan + .Fld(fldId.Hin_ZAIKO_YOUHI).Dan, .Fld(fldId.Hin_ZAIKO_YOUHI).Retu)
                    '品原価方法CD(請求の為、品テーブル項目セットのみ)
                    W_Uri.Hin_GENKA_HOU = SpdComm.GetCellValue_Integer(spd1_Main, W_Dan + .Fld(fldId.Hin_GENKA_HOU).Dan, .Fld(fldId.Hin_GENKA_HOU).Retu)
                    '親子セット区分FL
                    W_Uri.SET_OYAKO_FL = SpdComm.GetCellValue_Integer(spd1_Main, W_Dan + .Fld(fldId.SET_OYAKO_FL).Dan, .Fld(fldId.SET_OYAKO_FL).Retu)
                    'セット品or構成品FLセット
                    '0:一般,2:セット品・・・セット品扱いとする
                    If W_Uri.SET_OYAKO_FL = genmSetOyakoFl.Nasi Then
                        ' Only Nasi maps to Ippan; every other set flag value, including both
                        ' parent and child, maps to SetHin.
                        W_Uri.KOUSEIHIN_FL = genmKouseiHinFl.Ippan
                    Else
                        W_Uri.KOUSEIHIN_FL = genmKouseiHinFl.SetHin
                    End If
                    '最終入力者
                    W_Uri.INPMAN = gstrInpMan
                    ' Every record read here gets CNTER -1 and the current input user, replacing
                    ' whatever the old record held.
                    W_Uri.CNTER = -1

                    ' The action depends on MEI_SEQ and the delete checkbox. New and checked gives
                    ' Skip, since nothing is stored to delete. New and unchecked gives Add.
                    ' Existing and checked gives Del. Existing and unchecked gives Upd. Skip
                    ' records are still added to the list.
                    If W_IX = 0 Then
                        If W_Uri.DelChk = True Then
                            W_Uri.KousinSiji = CLS_D11_Uri.enmKouSiji.Skip
                        Else
                            '新規登録
                            W_Uri.KousinSiji = CLS_D11_Uri.enmKouSiji.Add
                        End If
                    Else
                        If W_Uri.DelChk = True Then
                            W_Uri.KousinSiji = CLS_D11_Uri.enmKouSiji.Del
                        Else
                            W_Uri.KousinSiji = CLS_D11_Uri.enmKouSiji.Upd
                        End If
                    End If

                    'カラの -元- 売上 にデータ追加
                    m_UriNew.Bd.Add(W_Uri)
                Next
            End With

            ' Success is reported only after every group has been appended.
            ReadSpdToList = 0

        Catch ex As Exception
            Dim ST As StackTrace = New StackTrace()
            ' Frame 0 of a stack trace built here is this function's own frame. The message
            ' therefore ends with this class and method name, and the return value stays -255.
            Dim SF As StackFrame = ST.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        SF.GetMethod.ReflectedType.ToString & vbCrLf & _
                        SF.GetMethod.Name
            Exit Function

        End Try
    End Function
#End Region

#Region "SPDデータの内容をクラス[売上]へ読込(一括税)"
    ''' <summary>
    ''' SPDデータの内容をクラス変数[売上]へ読込(一括税)
    ''' </summary>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    ''' <remarks>FRM_D11_001内部データを参照する</remarks>
    Private Function ReadSpdToList_IkkatuZei(ByRef PO_ErrMsg As String) As Integer

        Dim RtnInt As Integer
        ' As in ReadSpdToList, every early exit leaves -255 as the result.
        ReadSpdToList_IkkatuZei = -255

        Dim W_Dan As Integer = 0
        Dim W_IX As Integer
        Dim W_Dan2 As Integer

        '売上 --> 変更
        Dim W_Uri As CLS_D11_Uri.gtypUriBd

        Try
            PO_ErrMsg = ""
            ' The list is cleared first, so the result holds only the groups of this read.
            m_UriNew.Bd.Clear()

            '先頭の段から順番に見て行く ⇒ データの取込み
            W_Dan2 = spd1_Main.RowCount - 1

            If m_GamenKyoka.RowAdd = True Then                          '追加可能?
                ' The blank entry group is excluded in the same way as in ReadSpdToList, so the
                ' same row arithmetic applies.
                W_Dan2 = W_Dan2 - m_SpdInfo.DanSuu                  '最終仮段の先頭を指す
            End If
            With m_SpdInfo
                ' Groups are walked in DanSuu steps exactly as in ReadSpdToList; if only the blank
                ' group exists, nothing is read and 0 is returned.
                For W_Dan = 0 To W_Dan2 - .DanSuu + 1 Step .DanSuu
                    '端数キーの読込み
                    W_IX = SpdComm.GetCellValue_Integer(spd1_Main, W_Dan + .Fld(fldId.MEI_SEQ).Dan, .Fld(fldId.MEI_SEQ).Retu)

                    ' In the lump-tax layout, a group without a MEI_SEQ is treated as an error
                    ' rather than a new record, because this routine never adds records.
                    If W_IX = 0 Then
                        PO_ErrMsg = "明細内容の読み込み処理でエラーが発生しました。" + vbCrLf + _
                                    "明細SEQ＝0のデータが検出されました。"
                        Exit Function
                    End If

                    '変更前のデータから該当の端数キーの枝番号を見つける
                    RtnInt = -1
                    ' This uses the same first-match search by MEI_SEQ as ReadSpdToList; the old
                    ' record supplies all fields not read below.
                    For W_Idx As Integer = 0 To m_UriOld.Bd.Count - 1 Step 1
                        If m_UriOld.Bd(W_Idx).MEI_SEQ = W_IX Then
                            RtnInt = W_Idx
                            Exit For
                        End If
                    Next
                    ' A grid MEI_SEQ that is missing from the old list stops the read with this
                    ' message.
                    If RtnInt = -1 Then
                        PO_ErrMsg = "明細内容の読み込み処理でエラーが発生しました。" + vbCrLf + _
                                    "明細SEQ＝" + CStr(W_IX) + "のデータが読み込み時のリスト内に見つかりません。"
                        Exit Function
                    End If
                    ' Only the item name, spec, lump tax, tax rate, tax code, remarks and check
                    ' mark are taken from the grid. The delete checkbox is not read, so no record
                    ' can be marked for deletion here.
                    W_Uri = m_UriOld.Bd(RtnInt)

                    '品   名1
                    W_Uri.HIN_NM1 = SpdComm.GetCellValue_String(spd1_Main, W_Dan + .Fld(fldId.HIN_NM1).Dan, .Fld(fldId.HIN_NM1).Retu)
                    '規   格
                    W_Uri.KIKAKU = SpdComm.GetCellValue_String(spd1_Main, W_Dan + .Fld(fldId.KIKAKU).Dan, .Fld(fldId.KIKAKU).Retu)
                    '一括消費税
                    W_Uri.IKKATUZEI = SpdComm.GetCellValue_Decimal(spd1_Main, W_Dan + .Fld(fldId.KIN).Dan, .Fld(fldId.KIN).Retu)
                    '課税区分RT
                    W_Uri.ZEIRIT = SpdComm.GetCellValue_Integer(spd1_Main, W_Dan + .Fld(fldId.ZEIRIT).Dan, .Fld(fldId.ZEIRIT).Retu)
                    '課税区分CD
                    W_Uri.KAZEI_CD = SpdComm.GetCellValue_String(spd1_Main, W_Dan + .Fld(fldId.KAZEI_CD).Dan, .Fld(fldId.KAZEI_CD).Retu)
                    '備考
                    W_Uri.BIKOU = SpdComm.GetCellValue_String(spd1_Main, W_Dan + .Fld(fldId.BIKOU).Dan, .Fld(fldId.BIKOU).Retu)
                    '備考2
                    W_Uri.BIKOU2 = SpdComm.GetCellValue_String(spd1_Main, W_Dan + .Fld(fldId.BIKOU2).Dan, .Fld(fldId.BIKOU2).Retu)

                    'チェック区分
                    If SpdComm.GetCellValue_Boolean(spd1_Main, W_Dan + .Fld(fldId.CHECK_MK).Dan, .Fld(fldId.CHECK_MK).Retu) = True Then
                        ' This converts the checkbox the same way as ReadSpdToList: 1 when
                        ' checked, 0 otherwise.
                        W_Uri.CHECK_MK = 1
                    Else
                        W_Uri.CHECK_MK = 0
                    End If

                    ' In this layout, the amount column holds the lump consumption tax, stored in
                    ' IKKATUZEI above, while the per-line tax ZEI is forced to 0.
                    W_Uri.ZEI = 0
                    '最終入力者
                    W_Uri.INPMAN = gstrInpMan
                    W_Uri.CNTER = -1
                    ' Every record read here is marked as an update, because each one was matched
                    ' to an existing old record.
                    W_Uri.KousinSiji = CLS_D11_Uri.enmKouSiji.Upd

                    'カラの -元- 売上 にデータ追加
                    m_UriNew.Bd.Add(W_Uri)
                Next
            End With

            ' 0 is returned only after every group has been matched and appended.
            ReadSpdToList_IkkatuZei = 0

        Catch ex As Exception
            Dim ST As StackTrace = New StackTrace()
            ' Frame 0 identifies this function, so the message names it, and the result stays
            ' -255.
            Dim SF As StackFrame = ST.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        SF.GetMethod.ReflectedType.ToString & vbCrLf & _
                        SF.GetMethod.Name
            Exit Function

        End Try
    End Function
#End Region
#End Region

#End Region
End Class
