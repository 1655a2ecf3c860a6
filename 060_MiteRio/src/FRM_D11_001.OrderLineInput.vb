' Turns one order line (受注明細) into a sales line in the block of grid rows that starts at a given
' row of spd1_Main. It maps the order's 伝区 code to a sales 伝区 code by the target's 現掛 flag, copies
' the order fields into the row, and derives the remaining quantity, period, cost price, unit
' price, cost and amount. It then runs the amount and cost handlers and the row-lock setup,
' appends a fresh input block when the last block was just filled, and may refresh the grand
' total. The form-level set parent counter m_SetOyaMaxSeq is shared across calls, so parent lines
' must be processed before their child lines. Every error, whether from validation or from an
' exception, ends up in one message shown in Finally.
Option Explicit On

Imports System.Diagnostics
Imports LornefenCommon.FkDjcl0101DB
Imports LornefenCommon.WindowsFormsApp1.Database2
Imports GrapeCity.Win.Spread.InputMan
Imports GrapeCity.Win.Spread.Template
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports FKCalce
Imports LornefenCommon
Imports FKDef
Imports CLS_M61_KikanTnk
Imports CLS_M0A_TaxInfo
Imports CLS_M91_SouKw
Imports CLS_M92_SouKwMei
Imports CLS_M09_DnTnk
Imports MiteRio.FK25

Partial Public Class FRM_D11_001
    Inherits FRM_COM01_001


    ''' <summary>
    ''' Fills the row block at PI_FirstRow from PI_MeiJLineNoInput. The PI_SetOya* arguments are
    ''' written unchanged into the SET_OYA_* cells, so a child line carries its set parent's 伝区,
    ''' quantity, 品種 code and 分類. PI_RefreshTotal only controls whether RefreshTotal runs at the
    ''' end.
    ''' </summary>
    Private Sub SpdInput_On_JLineNo_Input(PI_FirstRow As Integer, PI_MeiJLineNoInput As typMeiJLineNoInput, PI_SetOyaDenkuCd As String, PI_SetOyaSur As Decimal, PI_SetOyaHinSyuCd As String, PI_SetOyaHinSyuBnr As genmHinSyuBnr, Optional PI_RefreshTotal As Boolean = True)
        ' Empty means success. Any text placed here, either by this method or by the lookup
        ' helpers that receive it ByRef, is shown once in Finally.
        Dim WW_ErrMSG As String = ""
        Dim WW_NewDENKU_CD As String
        Dim WW_DenkuIdx As Integer
        Dim WW_KazeiZeiKbn As Integer
        Dim WW_TANSUU As Decimal = 0
        Dim WW_TANKA As Decimal = 0
        Dim WW_GENTANKA As Decimal = 0
        Dim WW_HEIKIN_GENTANKA As Decimal = 0
        Dim WW_SIRTANKA As Decimal = 0
        Dim WW_LAST_SIRTANKA As Decimal = 0
        Dim WW_GENKIN As Decimal = 0
        Dim WW_KIN As Decimal = 0
        Dim WW_Kikantnk As String
        Dim WW_KikanIdx As Integer
        ' Filled by the rental period lookup below and then used to pick the price list entry that
        ' GetUriTnk_Rental reads.
        Dim WW_KikanTnkIdx As Integer

        ' Every Exit Sub inside this Try still runs Finally, so a message set just before an exit
        ' is still displayed.
        Try
            '------------------------------
            '税率取得
            '------------------------------
            With m_SpdInfo

                ' The rate is resolved from the line's 課税 code at the tax base date. It is written
                ' to the ZEIRIT cell and passed to GetLastSirTnk, so both use the same rate.
                WW_KazeiZeiKbn = MDL_FK14.FK14_GetZeirit(m_KazeiAll, PI_MeiJLineNoInput.KAZEI_CD, m_KjnDate.TaxKjnYmd)

                '伝区コードに対応した伝区略称を取得する
                Select Case PI_MeiJLineNoInput.DENKU_CD
                    ' Order codes 410/420/430 all map to the 5x0 sales family. The middle digit
                    ' comes from GENKAKE_FL: 前受 gives 3, 現金 gives 2, anything else gives 1. For
                    ' example, order 420 with a cash target becomes 520.
                    Case "410", "420", "430"
                        ''---------------------------------------
                        ''仮受注でのデータ入力の場合
                        ''---------------------------------------
                        '売上伝票の伝区コード設定　（汎用区分により分ける）
                        Select Case m_Target.GENKAKE_FL
                            Case FKDef.genmGenKakeFl.Mae
                                ''---------------------------------------
                                ''前受（汎用区分：前受）の場合
                                ''---------------------------------------
                                WW_NewDENKU_CD = "530"
                            Case FKDef.genmGenKakeFl.Cash
                                ''---------------------------------------
                                ''現金（汎用区分：現金）の場合
                                ''---------------------------------------
                                WW_NewDENKU_CD = "520"
                            Case Else
                                ''---------------------------------------
                                ''現金・前受ではない場合（掛け売上もしくはその他（仮受注のみ））
                                ''---------------------------------------
                                WW_NewDENKU_CD = "510"
                        End Select

                    ' The same mapping for the 4x2 family: for example, 432 with 前受 becomes 532,
                    ' and 412 on credit becomes 512.
                    Case "412", "422", "432"
                        ''---------------------------------------
                        ''仮受注でのデータ入力の場合
                        ''---------------------------------------
                        '売上伝票の伝区コード設定　（汎用区分により分ける）
                        Select Case m_Target.GENKAKE_FL
                            Case FKDef.genmGenKakeFl.Mae
                                ''---------------------------------------
                                ''前受（汎用区分：前受）の場合
                                ''---------------------------------------
                                WW_NewDENKU_CD = "532"
                            Case FKDef.genmGenKakeFl.Cash
                                ''---------------------------------------
                                ''現金（汎用区分：現金）の場合
                                ''---------------------------------------
                                WW_NewDENKU_CD = "522"
                            Case Else
                                ''---------------------------------------
                                ''現金・前受ではない場合（掛け売上もしくはその他（仮受注のみ））
                                ''---------------------------------------
                                WW_NewDENKU_CD = "512"
                        End Select

                    ' The same mapping for the 4x3 family, giving 513, 523 or 533.
                    Case "413", "423", "433"
                        ''---------------------------------------
                        ''売上伝票でのデータ入力の場合
                        ''---------------------------------------
                        '売上伝票の伝区コード設定　（汎用区分により分ける）
                        Select Case m_Target.GENKAKE_FL
                            Case FKDef.genmGenKakeFl.Mae
                                ''---------------------------------------
                                ''前受（汎用区分：前受）の場合
                                ''---------------------------------------
                                WW_NewDENKU_CD = "533"
                            Case FKDef.genmGenKakeFl.Cash
                                ''---------------------------------------
                                ''現金（汎用区分：現金）の場合
                                ''---------------------------------------
                                WW_NewDENKU_CD = "523"
                            Case Else
                                ''---------------------------------------
                                ''現金・前受ではない場合（掛け売上もしくはその他（仮受注のみ））
                                ''---------------------------------------
                                WW_NewDENKU_CD = "513"
                        End Select

                    ' 491 always maps to 591, whatever GENKAKE_FL is.
                    Case "491"
                        ''-------------------------------------
                        ''売上伝票・伝区データの場合（伝区コード：491）
                        ''-------------------------------------
                        WW_NewDENKU_CD = "591"

                    ' Any other code stops processing before any cell is written. The message
                    ' lists the order keys so the line can be located.
                    Case Else
                        WW_ErrMSG = "システムエラーです。" & vbCrLf & "売上対象の受注明細に予期しない伝区が入力されています。" & vbCrLf &
                                   "（受注No＝" & PI_MeiJLineNoInput.Hd_JYU_NO & vbCrLf &
                                   "  受注データNo＝" & PI_MeiJLineNoInput.Hd_JDATA_NO & vbCrLf &
                                   "　受注明細SEQ＝" & PI_MeiJLineNoInput.JMEI_SEQ & vbCrLf &
                                   "　受注行No＝" & PI_MeiJLineNoInput.LINE_NO & vbCrLf &
                                   "　伝区コード＝" & PI_MeiJLineNoInput.DENKU_CD & vbCrLf &
                                   "　伝区略称＝" & PI_MeiJLineNoInput.DENKU_RM & "）"
                        Exit Sub

                End Select

                ''-------------------------------------
                ''伝区コードから伝区情報を取得
                ''-------------------------------------
                WW_DenkuIdx = FK07.FK07_GetDenkuIdx(m_DenkuUri, WW_NewDENKU_CD)
                ' A return of -1 means the mapped sales code has no entry in m_DenkuUri. The index
                ' is needed below to read DENKU_RM, so the method stops here and nothing is
                ' written.
                If WW_DenkuIdx = -1 Then
                    WW_ErrMSG = "システムエラーです。" &
                        vbCrLf & "伝区マスタに伝区コード＝" & WW_NewDENKU_CD & "のレコードがありません。"
                    Exit Sub
                End If

                ''-------------------------------------
                ''受注データ項目を保持
                ''-------------------------------------

                '' 受注データNo
                SpdComm.SetCellValue_Integer(spd1_Main, PI_FirstRow + .Fld(fldId.JDATA_NO).Dan, .Fld(fldId.JDATA_NO).Retu, PI_MeiJLineNoInput.Hd_JDATA_NO, False)
                '' 受注No
                SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.JYU_NO).Dan, .Fld(fldId.JYU_NO).Retu, PI_MeiJLineNoInput.Hd_JYU_NO, False)
                '' 受注伝票Cnt ※新規の売上データなので順番に採番する
                SpdComm.SetCellValue_Integer(spd1_Main, PI_FirstRow + .Fld(fldId.JCNTER).Dan, .Fld(fldId.JCNTER).Retu, PI_MeiJLineNoInput.Hd_CNTER, False)
                '' 受注明細SEQ
                SpdComm.SetCellValue_Integer(spd1_Main, PI_FirstRow + .Fld(fldId.JMEI_SEQ).Dan, .Fld(fldId.JMEI_SEQ).Retu, PI_MeiJLineNoInput.JMEI_SEQ, False)
                ' 行番号
                SpdComm.SetCellValue_Integer(spd1_Main, PI_FirstRow + .Fld(fldId.JLINE_NO).Dan, .Fld(fldId.JLINE_NO).Retu, PI_MeiJLineNoInput.LINE_NO, False)
                '' 伝区コード
                SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.DENKU_CD).Dan, .Fld(fldId.DENKU_CD).Retu, WW_NewDENKU_CD, False)
                '' 伝区略称
                SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.DENKU_RM).Dan, .Fld(fldId.DENKU_RM).Retu, m_DenkuUri(WW_DenkuIdx).DENKU_RM, False)
                ''仮上代の設定
                SpdComm.SetCellValue_Integer(spd1_Main, PI_FirstRow + .Fld(fldId.JCNTER).Dan, .Fld(fldId.JCNTER).Retu, 1, False)

                ''-------------------------------------
                ''倉庫の使用が許可されている場合
                ''-------------------------------------
                If FK01.gunyUSE_SOUKO = genmKyokaKbn.Ari Then
                    ' 倉庫コード
                    SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.SOUKO_CD).Dan, .Fld(fldId.SOUKO_CD).Retu, PI_MeiJLineNoInput.SOUKO_CD, False)
                    ' 倉庫略称
                    SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.SOUKO_RM).Dan, .Fld(fldId.SOUKO_RM).Retu, PI_MeiJLineNoInput.SOUKO_RM, False)
                    ' 倉庫区分
                    SpdComm.SetCellValue_Integer(spd1_Main, PI_FirstRow + .Fld(fldId.Sou_SOUKO_KBN).Dan, .Fld(fldId.Sou_SOUKO_KBN).Retu, PI_MeiJLineNoInput.Sou_SOUKO_KBN, False)
                End If

                ' 品コード
                SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.HIN_CD).Dan, .Fld(fldId.HIN_CD).Retu, PI_MeiJLineNoInput.HIN_CD, False)
                ' 品　名
                SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.HIN_NM1).Dan, .Fld(fldId.HIN_NM1).Retu, PI_MeiJLineNoInput.HIN_NM1, False)
                ' 規　格	
                SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.KIKAKU).Dan, .Fld(fldId.KIKAKU).Retu, PI_MeiJLineNoInput.KIKAKU, False)
                ' 地区
                SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.Hin_JIGYOU_CD).Dan, .Fld(fldId.Hin_JIGYOU_CD).Retu, PI_MeiJLineNoInput.Hin_JIGYOU_CD, False)
                ' 単位入数
                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.Hin_TANI_JUR).Dan, .Fld(fldId.Hin_TANI_JUR).Retu, PI_MeiJLineNoInput.Hin_TANI_JUR, False)
                ' 品次元原単価（レンタルより）
                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.Hin_HGEN_TNK_NUKI_RENT).Dan, .Fld(fldId.Hin_HGEN_TNK_NUKI_RENT).Retu, PI_MeiJLineNoInput.Hin_HGEN_TNK_NUKI_RENT, False)
                ' 品別メッソン値段（税抜き）
                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.Hin_MESSON_TNK_NUKI).Dan, .Fld(fldId.Hin_MESSON_TNK_NUKI).Retu, PI_MeiJLineNoInput.Hin_MESSON_TNK_NUKI, False)
                ' 品別メッソン値段（税込み）
                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.Hin_MESSON_TNK_KOMI).Dan, .Fld(fldId.Hin_MESSON_TNK_KOMI).Retu, PI_MeiJLineNoInput.Hin_MESSON_TNK_KOMI, False)
                ' 品別在庫要否
                SpdComm.SetCellValue_Integer(spd1_Main, PI_FirstRow + .Fld(fldId.Hin_ZAIKO_YOUHI).Dan, .Fld(fldId.Hin_ZAIKO_YOUHI).Retu, PI_MeiJLineNoInput.Hin_ZAIKO_YOUHI, False)
                ' 品別原価法
                SpdComm.SetCellValue_Integer(spd1_Main, PI_FirstRow + .Fld(fldId.Hin_GENKA_HOU).Dan, .Fld(fldId.Hin_GENKA_HOU).Retu, PI_MeiJLineNoInput.Hin_GENKA_HOU, False)
                ' 品種区分
                SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.HIN_SYU_CD).Dan, .Fld(fldId.HIN_SYU_CD).Retu, PI_MeiJLineNoInput.HIN_SYU_CD, False)
                ' 品種略称
                SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.HIN_SYU_RM).Dan, .Fld(fldId.HIN_SYU_RM).Retu, PI_MeiJLineNoInput.HIN_SYU_RM, False)
                ' 品種分類
                SpdComm.SetCellValue_Integer(spd1_Main, PI_FirstRow + .Fld(fldId.HIN_SYU_BNR).Dan, .Fld(fldId.HIN_SYU_BNR).Retu, PI_MeiJLineNoInput.HIN_SYU_BNR, False)

                ' This is the quantity still to be sold, and it is used for the SUR cell and for
                ' the cost and amount calculations. For example, ordered 10 with 4 already shipped
                ' gives 6.
                WW_TANSUU = PI_MeiJLineNoInput.SUR - PI_MeiJLineNoInput.SyukkaSur

                '' 数量(出荷済を考慮した数量）
                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.SUR).Dan, .Fld(fldId.SUR).Retu, WW_TANSUU, False)
                ' 単位名
                SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.TANI_NM).Dan, .Fld(fldId.TANI_NM).Retu, PI_MeiJLineNoInput.TANI_NM, False)
                '　納品年月日
                SpdComm.SetCellValue_Date(spd1_Main, PI_FirstRow + .Fld(fldId.MEI_END_YMD).Dan, .Fld(fldId.MEI_END_YMD).Retu, PI_MeiJLineNoInput.MEI_END_YMD, False)

                ' This is a plain string comparison of the order header start date with the start
                ' date text box. An equal string keeps the order's own period text.
                If PI_MeiJLineNoInput.Hd_START_YMD = txtStartYmd.Text Then
                    ''--------------------------------------
                    ''ヘッダ部の期間と開始日が同じ場合
                    ''--------------------------------------
                    WW_Kikantnk = PI_MeiJLineNoInput.KIKAN
                Else
                    ''--------------------------------------
                    ''入力単位の期間と開始日が異なっている場合
                    ''納品日のマスタ期間を設定
                    ''--------------------------------------
                    '期間の入力がない場合は「なし」を設定
                    Dim w_KikanIdx As Integer = 0
                    ' These indexes are local to this branch and are discarded. Only the period
                    ' text is used from this lookup.
                    Dim w_KikanTnkIdx As Integer = 0
                    WW_Kikantnk = ""

                    ' If either the start date or the end date is blank, no lookup is made and the
                    ' period stays empty.
                    If txtStartYmd.Text.Trim = "" _
                        Or txtKikanEndYmd.Text.Trim = "" Then

                        w_KikanIdx = 0
                        w_KikanTnkIdx = 0
                        WW_Kikantnk = ""

                    Else
                        ' The lookup runs without a product code and with False as its last
                        ' argument, from the screen start date to the line's delivery date. Its
                        ' return value is not checked, so filling continues; any message it put in
                        ' WW_ErrMSG is shown at the end.
                        GetMatchIdxFromKikanTnkLst("",
                                       txtStartYmd.Text,
                                       PI_MeiJLineNoInput.MEI_END_YMD,
                                       w_KikanIdx, w_KikanTnkIdx, WW_Kikantnk, WW_ErrMSG, False)

                    End If

                End If

                ''--------------------------------------
                ''品単位期間マスタの値を反映
                ''--------------------------------------
                '' 期間
                SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.KIKAN).Dan, .Fld(fldId.KIKAN).Retu, WW_Kikantnk, False)
                '' 備考
                SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.BIKOU).Dan, .Fld(fldId.BIKOU).Retu, PI_MeiJLineNoInput.BIKOU, False)
                '' 備考2
                SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.BIKOU2).Dan, .Fld(fldId.BIKOU2).Retu, PI_MeiJLineNoInput.BIKOU2, False)
                ' 仕入先コード
                SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.SIRSK_CD).Dan, .Fld(fldId.SIRSK_CD).Retu, PI_MeiJLineNoInput.SIRSK_CD, False)
                ' 仕入先略称
                SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.SIRSK_RM).Dan, .Fld(fldId.SIRSK_RM).Retu, PI_MeiJLineNoInput.SIRSK_RM, False)
                ' セット・子の表示
                If PI_MeiJLineNoInput.SET_OYAKO_FL = genmSetOyakoFl.Oya Then
                    ' The set parent is marked with the display text セット. Child lines and single
                    ' lines get an empty string.
                    SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.SET_OYAKO_FL).Dan, .Fld(fldId.SET_OYAKO_FL).Retu, "セット", False)
                Else
                    SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.SET_OYAKO_FL).Dan, .Fld(fldId.SET_OYAKO_FL).Retu, "", False)
                End If
                ' 構成数量
                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.KOUSEI_SUR).Dan, .Fld(fldId.KOUSEI_SUR).Retu, PI_MeiJLineNoInput.KOUSEI_SUR, False)
                ' 親子区分
                SpdComm.SetCellValue_Integer(spd1_Main, PI_FirstRow + .Fld(fldId.SET_OYAKO_FL).Dan, .Fld(fldId.SET_OYAKO_FL).Retu, PI_MeiJLineNoInput.SET_OYAKO_FL, False)
                ' 親伝区コード
                SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.SET_OYA_DENKU_CD).Dan, .Fld(fldId.SET_OYA_DENKU_CD).Retu, PI_SetOyaDenkuCd, False)
                ' 親数量
                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.SET_OYA_SUR).Dan, .Fld(fldId.SET_OYA_SUR).Retu, PI_SetOyaSur, False)
                ' 親品種コード
                SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.SET_OYA_HIN_SYU_CD).Dan, .Fld(fldId.SET_OYA_HIN_SYU_CD).Retu, PI_SetOyaHinSyuCd, False)
                ' 親品種分類
                SpdComm.SetCellValue_Integer(spd1_Main, PI_FirstRow + .Fld(fldId.SET_OYA_HIN_SYU_BNR).Dan, .Fld(fldId.SET_OYA_HIN_SYU_BNR).Retu, PI_SetOyaHinSyuBnr, False)
                ' 親受注明細SEQ
                SpdComm.SetCellValue_Integer(spd1_Main, PI_FirstRow + .Fld(fldId.SET_OYA_MEI_SEQ).Dan, .Fld(fldId.SET_OYA_MEI_SEQ).Retu, PI_MeiJLineNoInput.SET_JMEI_SEQ, False)

                '' 親子関連付けコード
                If PI_MeiJLineNoInput.SET_OYAKO_FL = genmSetOyakoFl.Oya Then
                    ' Each parent line takes the next key, and every following line gets the
                    ' current value. For example, a parent raises the counter to 3 and its
                    ' children written after it also get 3, which links them. This only works if
                    ' the parent comes before its children.
                    m_SetOyaMaxSeq += 1
                End If
                ' Lines that are not part of a set also receive the current counter value.
                SpdComm.SetCellValue_Integer(spd1_Main, PI_FirstRow + .Fld(fldId.SET_OYA_MEI_KEY).Dan, .Fld(fldId.SET_OYA_MEI_KEY).Retu, m_SetOyaMaxSeq, False)

                ' 納品先コード
                SpdComm.SetCellValue_Date(spd1_Main, PI_FirstRow + .Fld(fldId.HENK_YMD_Max).Dan, .Fld(fldId.HENK_YMD_Max).Retu, "", False)
                ' 納品形態
                SpdComm.SetCellValue_Date(spd1_Main, PI_FirstRow + .Fld(fldId.HENK_YMD_Min).Dan, .Fld(fldId.HENK_YMD_Min).Retu, "", False)
                ' 金額（変換用）
                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.HENK_SUR_Total).Dan, .Fld(fldId.HENK_SUR_Total).Retu, 0, False)

                ' 課税区分コード（売上時の値を初期値にセットする）
                SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.KAZEI_CD).Dan, .Fld(fldId.KAZEI_CD).Retu, PI_MeiJLineNoInput.KAZEI_CD, False)
                ' 課税区分名称（売上時の値を初期値にセットする）
                SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.KAZEI_RM).Dan, .Fld(fldId.KAZEI_RM).Retu, PI_MeiJLineNoInput.KAZEI_RM, False)
                ' 課税区分コード(課税モジュールからの取得した税率を初期値にセットする）
                SpdComm.SetCellValue_Integer(spd1_Main, PI_FirstRow + .Fld(fldId.ZEIRIT).Dan, .Fld(fldId.ZEIRIT).Retu, WW_KazeiZeiKbn, False)

                '---------------------------
                '品_原単価（税抜き）を計算値へセット
                '---------------------------
                '' 品_原単価（税抜き）
                If m_Target.TAX_PROC_FL = genmTaxProcFl.DenUti Then
                    ' Under DenUti tax processing the KOMI average cost is used; otherwise the
                    ' NUKI value is used. The same rule applies to メッソン prices below.
                    WW_HEIKIN_GENTANKA = PI_MeiJLineNoInput.Hin_HGEN_TNK_KOMI
                Else
                    WW_HEIKIN_GENTANKA = PI_MeiJLineNoInput.Hin_HGEN_TNK_NUKI
                End If

                ' The chosen average cost is stored so the cost price branch below can fall back
                ' to it.
                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.GenTnk_SoukoAvg).Dan, .Fld(fldId.GenTnk_SoukoAvg).Retu, WW_HEIKIN_GENTANKA, False)

                '---------------------------
                '品_仕入単価（税抜き）を計算値へセット
                '---------------------------
                '' 品_仕入単価（税抜き）
                If PI_MeiJLineNoInput.Hin_GENKA_HOU = genmGenkaHou.LastSir Then
                    ' The last purchase price is looked up only for products using the LastSir
                    ' costing method. Any other method leaves it at 0.
                    GetLastSirTnk(PI_MeiJLineNoInput.HIN_CD, m_Target.TAX_PROC_FL, WW_KazeiZeiKbn, m_KjnDate.GenkaKjnYmd, WW_LAST_SIRTANKA, WW_ErrMSG)
                Else
                    WW_LAST_SIRTANKA = 0
                End If
                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.GenTnk_LastSir).Dan, .Fld(fldId.GenTnk_LastSir).Retu, WW_LAST_SIRTANKA, False)
                ' The standard cost cell is always written as 0 here.
                WW_SIRTANKA = 0
                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.GenTnk_Standard).Dan, .Fld(fldId.GenTnk_Standard).Retu, WW_SIRTANKA, False)

                '### 2024.05.13 運用ドキュメント修正対応START
                '品_原単価（計算値）
                If WW_NewDENKU_CD = "510" OrElse
                    WW_NewDENKU_CD = "520" OrElse
                    WW_NewDENKU_CD = "530" OrElse
                    WW_NewDENKU_CD = "511" OrElse
                    WW_NewDENKU_CD = "521" OrElse
                    WW_NewDENKU_CD = "531" Then
                    ' Among the codes produced by the mapping above, only 510, 520 and 530 enter
                    ' this branch. 512, 513, 522, 523, 532, 533 and 591 get a cost price of 0.
                    ' When the system setting allows using the order's cost, that cost is taken as
                    ' it is.
                    If FK01.gunyURI_USE_JYUGENKA = genmKyokaKbn.Ari Then
                        WW_GENTANKA = PI_MeiJLineNoInput.GENTANKA
                    Else
                        ' Otherwise the cost price depends on the 品種分類. メッソン uses its own price,
                        ' which is KOMI or NUKI by tax processing. Rental uses the NUKI rental
                        ' cost whatever the tax processing. Anything else uses the last purchase
                        ' price or the average cost, depending on the costing method.
                        Select Case PI_MeiJLineNoInput.HIN_SYU_BNR
                            Case genmHinSyuBnr.Messon
                                'メッソンの場合
                                If m_Target.TAX_PROC_FL = genmTaxProcFl.DenUti Then
                                    WW_GENTANKA = PI_MeiJLineNoInput.Hin_MESSON_TNK_KOMI
                                Else
                                    WW_GENTANKA = PI_MeiJLineNoInput.Hin_MESSON_TNK_NUKI
                                End If
                            Case genmHinSyuBnr.Rent_Ikkatu
                                'レンタルの場合(レンタル設定値より取得)
                                WW_GENTANKA = PI_MeiJLineNoInput.Hin_HGEN_TNK_NUKI_RENT
                            Case Else
                                'その他の場合(原価法により最終仕入単価または平均原単価)
                                Select Case PI_MeiJLineNoInput.Hin_GENKA_HOU
                                    Case genmGenkaHou.LastSir
                                        WW_GENTANKA = WW_LAST_SIRTANKA
                                    Case Else
                                        WW_GENTANKA = WW_HEIKIN_GENTANKA
                                End Select
                        End Select
                    End If
                Else
                    ' Sales codes outside the 510/520/530 group carry no cost price, so the GENKA
                    ' cell also becomes 0 below unless the order's cost is used.
                    WW_GENTANKA = 0
                End If
                '### 2024.05.13 運用ドキュメント修正対応END

                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.GENTANKA).Dan, .Fld(fldId.GENTANKA).Retu, WW_GENTANKA, False)

                ' 出荷区分
                '' 単価（単価マスタより）
                If PI_MeiJLineNoInput.SET_OYAKO_FL = genmSetOyakoFl.Ko Then
                    'セットの子である場合
                    WW_TANKA = PI_MeiJLineNoInput.TANKA
                ElseIf PI_MeiJLineNoInput.HIN_SYU_BNR = genmHinSyuBnr.Rent_Ikkatu Then
                    'レンタルの場合
                    If PI_MeiJLineNoInput.Hd_START_YMD = txtStartYmd.Text Then
                        'ヘッダ部の期間開始日と開始日が同じ場合、受注単価を採用
                        WW_TANKA = PI_MeiJLineNoInput.TANKA
                    Else
                        'レンタルの場合の期間マスタの検索
                        Dim w_Kikantnk As String = ""
                        ' A rental line whose start date differs from the header is repriced from
                        ' the period master. The search uses the base start date and the line's
                        ' delivery date. A non-zero return ends the method, and the cells already
                        ' written above stay as set.
                        If GetMatchIdxFromKikanTnkLst(PI_MeiJLineNoInput.HIN_CD,
                                       m_KjnDate.StartYmd,
                                       PI_MeiJLineNoInput.MEI_END_YMD,
                                       WW_KikanIdx, WW_KikanTnkIdx, w_Kikantnk, WW_ErrMSG, True) <> 0 Then
                            Exit Sub
                        End If

                        ' The rental price is taken from the price list of the matched period at
                        ' the matched entry. NotNeed is passed so that no rate is applied.
                        FK08.GetUriTnk_Rental(
                                m_FK08UriTnkArg,
                                PI_MeiJLineNoInput.HIN_CD,
                                m_KikanTnk(WW_KikanIdx).KikanTnkLst,
                                WW_KikanTnkIdx, WW_TANKA,
                                FKDef.genmKakerituYouhi.NotNeed)
                    End If
                Else
                    ' Set children and non-rental lines keep the order's unit price.
                    WW_TANKA = PI_MeiJLineNoInput.TANKA
                End If

                '' 単価
                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.TANKA).Dan, .Fld(fldId.TANKA).Retu, WW_TANKA, False)

                '' 出荷回数
                SpdComm.SetCellValue_Integer(spd1_Main, PI_FirstRow + .Fld(fldId.SyukkaCnt_Other).Dan, .Fld(fldId.SyukkaCnt_Other).Retu, PI_MeiJLineNoInput.SyukkaCnt, False)
                '' 出荷数量
                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.SyukkaSur_Other).Dan, .Fld(fldId.SyukkaSur_Other).Retu, PI_MeiJLineNoInput.SyukkaSur, False)
                '' 出荷金額
                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.SyukkaKin_Other).Dan, .Fld(fldId.SyukkaKin_Other).Retu, PI_MeiJLineNoInput.SyukkaKin, False)

                '' 受注数量
                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.JyuSur).Dan, .Fld(fldId.JyuSur).Retu, PI_MeiJLineNoInput.SUR, False)
                '' 受注金額
                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.JyuKin).Dan, .Fld(fldId.JyuKin).Retu, PI_MeiJLineNoInput.KIN, False)

                '' 原価
                '' 出荷済が存在する場合は計算値をセットする、それ以外はデフォルト値をセット
                If PI_MeiJLineNoInput.SyukkaCnt = 0 AndAlso FK01.gunyURI_USE_JYUGENKA = genmKyokaKbn.Ari Then
                    ' The order's own cost amount is kept only when nothing has shipped yet and
                    ' the setting allows using the order's cost. Otherwise the cost is the
                    ' remaining quantity times the cost price, rounded to whole units with UpDown.
                    ' For example, 6 × 125 gives 750.
                    WW_GENKIN = PI_MeiJLineNoInput.GENKA
                Else
                    WW_GENKIN = Com07.COM07_RoundDecimal(WW_TANSUU * WW_GENTANKA, 0, Com07.Com07_RoundKbn.UpDown, False)
                End If
                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.GENKA).Dan, .Fld(fldId.GENKA).Retu, WW_GENKIN, False)


                '' 金額
                '' 出荷済が存在する場合は設定されている金額をセットする、それ以外の場合は計算値をセットする。
                '' ただし、仮上代の単価が存在しない場合は金額を計算しない。
                '' 1.単価が０ or 単価が０の場合で出荷済が存在する場合松竹の仮受注での実績値を採用し、単価ベースの
                ''   端数が受注金額全体とマッチしない可能性があるため。
                If PI_MeiJLineNoInput.SyukkaCnt = 0 Then
                    ' When nothing has shipped, the order amount is copied unchanged. This avoids
                    ' a recalculation whose rounding might differ from the order total.
                    WW_KIN = PI_MeiJLineNoInput.KIN
                ElseIf WW_TANKA = 0 OrElse
                        WW_TANSUU = 0 Then
                    ' When something has shipped but the price or the remaining quantity is 0, the
                    ' unshipped part is the difference of amounts. For example, 10000 − 4000 gives
                    ' 6000.
                    WW_KIN = PI_MeiJLineNoInput.KIN - PI_MeiJLineNoInput.SyukkaKin
                Else
                    ' In the remaining case the amount is recomputed from the remaining quantity
                    ' and the unit price, using the customer's rounding flag. For example, 6 ×
                    ' 1000 gives 6000.
                    WW_KIN = Com07.COM07_RoundDecimal(WW_TANSUU * WW_TANKA, 0, m_Toksk.KNG_HSU_FL, True)
                End If
                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.KIN).Dan, .Fld(fldId.KIN).Retu, WW_KIN, False)

                ' These handlers are called only after both the KIN and GENKA cells for this row
                ' have been written.
                Me.SpdInput_On_Kin(PI_FirstRow, False)
                Me.SpdInput_On_Genka(PI_FirstRow, False)
                ' 明細行のステータスにより入力が受付られるか設定する（ステータスによりロック有無を設定)
                SpdSetCellState_OneLine(PI_FirstRow)

            End With

            ' New blocks are added only when the screen permission allows adding rows.
            If m_GamenKyoka.RowAdd Then
                ''------------------------------------------------------------------------
                ''画面権限に従い、行追加が許可されている場合
                ''１行追加する（最終行が該当づけ・処理済）
                ''------------------------------------------------------------------------
                If PI_FirstRow = (spd1_Main.RowCount - m_SpdInfo.DanSuu) Then
                    ' When deletion is allowed, the delete checkbox of the now-filled block is
                    ' unlocked and set editable.
                    If m_GamenKyoka.RowDel Then
                        ' 削除ボタン領域を入力可とする
                        Me.spd1_Main.Cells(PI_FirstRow + m_SpdInfo.Fld(fldId.DelChk).Dan, m_SpdInfo.Fld(fldId.DelChk).Retu).Locked = False
                        SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.DelChk).Dan, m_SpdInfo.Fld(fldId.DelChk).Retu, True)
                    End If
                    '次の行を追加する
                    SpdAddNewRow(spd1_Main.RowCount)
                    '採番を振り直す
                    SpdReNumber()

                End If
            End If

            ' Passing False skips the grand total recalculation for this call only.
            If PI_RefreshTotal Then
                '総合計行の設定
                RefreshTotal(PI_FirstRow)
            End If

        Catch ex As Exception
            ' Frame 0 of a new stack trace is this method, so the message names this class and
            ' method together with the exception text.
            Dim WW_Frame As StackFrame = New StackTrace().GetFrame(0)
            WW_ErrMSG = ex.Message & vbCrLf & vbCrLf & WW_Frame.GetMethod().ReflectedType.ToString() & vbCrLf & WW_Frame.GetMethod().Name
        Finally
            ' This is the single place where messages are shown. It covers the mapping error, the
            ' missing 伝区 master error, messages from the lookup helpers, and caught exceptions.
            If (WW_ErrMSG <> "") Then
                MessageBox.Show(WW_ErrMSG, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub


End Class
