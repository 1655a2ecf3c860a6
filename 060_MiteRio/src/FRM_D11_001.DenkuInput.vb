' Handles a slip-category code entered on one record of the Spd1_Main grid, where each record
' spans m_SpdInfo.DanSuu rows and each field sits at row PI_FirstRow plus Fld(n).Dan, in column
' Fld(n).Retu. It first forces the signs of quantity and unit prices from the m_DenkuUri entry
' found for the item-type code. When the Fld(30) value is 0, it then fills or clears the record's
' cells according to the item-type group. Cost and sales amounts are recalculated from the
' resulting local values and handed to the Genka and Kin handlers, and set children are
' recalculated for 591. It then refreshes cell states, may append a new record at the end of the
' grid and refreshes totals, and any exception is reported in a message box and not rethrown.
Option Strict On

Imports System.Windows.Forms.MessageBoxButtons
Imports System.Windows.Forms.MessageBoxIcon
Imports MiteRio.FK07
Imports MiteRio.SpdComm
Imports MiteRio.SpdComm2
Imports MiteRio.FKDef


Partial Public Class FRM_D11_001
    Inherits FRM_COM01_001


#Region "伝区コード入力後処理"

    '************************************************************************************************
    '*  機能：伝区コード入力後処理                                                                  *
    '*  引数：(In)    PI_FirstRow  開始行                                                           *
    '*        (In)    PI_RefreshTotal   True : 合計、小計、粗利を表示する  False 表示しない        *
    '*  戻値：なし                                                                                  *
    '************************************************************************************************
    Private Sub SpdInput_On_Denku(ByVal PI_FirstRow As Integer, Optional ByVal PI_RefreshTotal As Boolean = True)

        Const LW_PROCNAME As String = "SpdInput_On_Denku"

        ' Stays empty unless the Catch block fills it; the Finally block shows a message only when
        ' it is non-empty.
        Dim LW_ERRMSG As String = ""  'エラーメッセージ

        Dim LI_Idx As Integer

        Dim LSt_HIN_SYU_CD As String, LST_HIN_CD_INP As String
        ' Quantity, cost unit price and selling unit price start as the cell values and are
        ' rewritten below, so the amount calculation after the Select uses the sign-corrected or
        ' zeroed locals rather than the raw cells.
        Dim LD_SUR As Decimal = 0
        Dim LD_TANKA As Decimal = 0, LD_BAITANKA As Decimal = 0, LD_BAIKNG As Decimal = 0
        Dim LDe_Genka As Decimal, LDe_Kin As Decimal
        Dim LEN_ZAIKO_YOUHI As genmZaikoYouhi                     '在庫要否 2015/12/08 Add
        ' Read before any branch writes Fld(58), so the Case Else branch tests the set state the
        ' record had on entry.
        Dim LEN_SET_OYAKO_FL As genmSetOyakoFl                     'セット親子フラグ
        ' The parent-item values below come from the record above and are written into this record
        ' only by the 591 branch.
        Dim LST_OYA_CD As String            '親品コード
        Dim LDe_OYA_SUR As Decimal          '親品数量
        Dim LST_OYA_HIN_SYU_CD As String    '親品種コード
        Dim LEN_HIN_SYU_BNR As genmHinSyuBnr  '品種分類
        Dim LIN_SET_NO As Integer   'セットNo 
        Dim LIN_OYAKO_CD As Integer 'セット親子内コード

        Try

            ' Index into m_Hinsyu for item type "002", looked up in the 511, 512 and 513 groups.
            Dim LIN_IDX As Integer

            With m_SpdInfo

                ' Fld(31) chooses both the m_DenkuUri entry and the Select Case branch, while this
                ' Fld(30) value decides whether the branches run at all.
                Dim LIW_DEN_KBN As Integer = GetCellValue_Integer(Spd1_Main, PI_FirstRow + .Fld(30).Dan, .Fld(30).Retu)
                LSt_HIN_SYU_CD = GetCellValue_String(Spd1_Main, PI_FirstRow + .Fld(31).Dan, .Fld(31).Retu)

                ' The returned index is used without a range check to read SUR_FUGO and TANKA_FUGO
                ' below.
                LI_Idx = FK07_GetDenkuIdx(m_DenkuUri, LSt_HIN_SYU_CD)

                ' An empty product code marks a line still being entered (新規), and most branches
                ' then only clear Fld(5) and Fld(6).
                LST_HIN_CD_INP = GetCellValue_String(Spd1_Main, PI_FirstRow + .Fld(4).Dan, .Fld(4).Retu)

                LD_SUR = GetCellValue_Decimal(Spd1_Main, PI_FirstRow + .Fld(9).Dan, .Fld(9).Retu)
                LD_TANKA = GetCellValue_Decimal(Spd1_Main, PI_FirstRow + .Fld(12).Dan, .Fld(12).Retu)
                LD_BAITANKA = GetCellValue_Decimal(Spd1_Main, PI_FirstRow + .Fld(14).Dan, .Fld(14).Retu)
                LD_BAIKNG = GetCellValue_Decimal(Spd1_Main, PI_FirstRow + .Fld(52).Dan, .Fld(52).Retu)
                ' Fld(56) and Fld(58) hold enum values as integers and are cast back to
                ' genmZaikoYouhi and genmSetOyakoFl.
                LEN_ZAIKO_YOUHI = CType(GetCellValue_Integer(Spd1_Main, PI_FirstRow + .Fld(56).Dan, .Fld(56).Retu), genmZaikoYouhi)  '2015/12/08 Add
                LEN_SET_OYAKO_FL = CType(GetCellValue_Integer(Spd1_Main, PI_FirstRow + .Fld(58).Dan, .Fld(58).Retu), genmSetOyakoFl)

                ' The record at row 0 has nothing above it, so defaults are used; otherwise
                ' Fld(59) to Fld(64) are read from the record DanSuu rows up, e.g. with DanSuu 3
                ' and PI_FirstRow 6 they come from the record starting at row 3.
                If PI_FirstRow > 0 Then

                    LST_OYA_CD = GetCellValue_String(Spd1_Main, PI_FirstRow - m_SpdInfo.DanSuu + .Fld(59).Dan, .Fld(59).Retu)
                    LDe_OYA_SUR = GetCellValue_Decimal(Spd1_Main, PI_FirstRow - m_SpdInfo.DanSuu + .Fld(60).Dan, .Fld(60).Retu)
                    LST_OYA_HIN_SYU_CD = GetCellValue_String(Spd1_Main, PI_FirstRow - m_SpdInfo.DanSuu + .Fld(61).Dan, .Fld(61).Retu)
                    LEN_HIN_SYU_BNR = CType(GetCellValue_Integer(Spd1_Main, PI_FirstRow - m_SpdInfo.DanSuu + .Fld(62).Dan, .Fld(62).Retu), genmHinSyuBnr)
                    LIN_SET_NO = GetCellValue_Integer(Spd1_Main, PI_FirstRow - m_SpdInfo.DanSuu + .Fld(63).Dan, .Fld(63).Retu)
                    LIN_OYAKO_CD = GetCellValue_Integer(Spd1_Main, PI_FirstRow - m_SpdInfo.DanSuu + .Fld(64).Dan, .Fld(64).Retu)

                Else

                    LST_OYA_CD = ""
                    LDe_OYA_SUR = 0
                    LST_OYA_HIN_SYU_CD = ""
                    ' On the first record these defaults are what the 591 branch copies: empty
                    ' codes, quantity 0, the Hanbai classification and set number 0.
                    LEN_HIN_SYU_BNR = genmHinSyuBnr.Hanbai
                    LIN_SET_NO = 0
                    LIN_OYAKO_CD = 0

                End If

                ' The sign comes from the slip category, not from the user: the magnitude is kept
                ' and multiplied by SUR_FUGO, so with SUR_FUGO -1 both 5 and -5 become -5. The
                ' cell is rewritten at once, so it shows the corrected sign even when no branch
                ' below runs.
                LD_SUR = Math.Abs(LD_SUR) * m_DenkuUri(LI_Idx).SUR_FUGO
                SetCellValue_Decimal(Spd1_Main, PI_FirstRow + .Fld(9).Dan, .Fld(9).Retu, LD_SUR, False)

                ' Both unit prices share TANKA_FUGO; e.g. an entered cost price of -1200 with
                ' TANKA_FUGO 1 becomes 1200.
                LD_TANKA = Math.Abs(LD_TANKA) * m_DenkuUri(LI_Idx).TANKA_FUGO
                SetCellValue_Decimal(Spd1_Main, PI_FirstRow + .Fld(12).Dan, .Fld(12).Retu, LD_TANKA, False)

                LD_BAITANKA = Math.Abs(LD_BAITANKA) * m_DenkuUri(LI_Idx).TANKA_FUGO
                SetCellValue_Decimal(Spd1_Main, PI_FirstRow + .Fld(14).Dan, .Fld(14).Retu, LD_BAITANKA, False)

                ' Filling and clearing by item type happens only when Fld(30) is 0; for any other
                ' value, only the sign correction above and the recalculation below apply.
                If LIW_DEN_KBN = 0 Then

                    Select Case LSt_HIN_SYU_CD

                        ' Receipt codes: a line with a product code keeps all its values, and only
                        ' a line without one has Fld(5) and Fld(6) cleared.
                        Case "510", "520", "530"   '[入庫]

                            If LST_HIN_CD_INP = "" Then '新規
                                SetCellValue_String(Spd1_Main, PI_FirstRow + .Fld(5).Dan, .Fld(5).Retu, "", False)
                                SetCellValue_String(Spd1_Main, PI_FirstRow + .Fld(6).Dan, .Fld(6).Retu, "", False)

                            End If

                        ' For issue codes with a product code, Fld(40) is forced to "002", its
                        ' name and classification are copied from m_Hinsyu, and Fld(11) and
                        ' Fld(21) are cleared; the unit prices stay as entered.
                        Case "511", "521", "531"   '[出庫]

                            If LST_HIN_CD_INP = "" Then '新規
                                SetCellValue_String(Spd1_Main, PI_FirstRow + .Fld(5).Dan, .Fld(5).Retu, "", False)
                                SetCellValue_String(Spd1_Main, PI_FirstRow + .Fld(6).Dan, .Fld(6).Retu, "", False)

                            Else
                                SetCellValue_String(Spd1_Main, PI_FirstRow + .Fld(40).Dan, .Fld(40).Retu, "002", False)

                                ' The index is used unchecked for Fld(8) and Fld(41), so m_Hinsyu
                                ' is expected to contain item type "002".
                                LIN_IDX = FK07_GetHinsyuIdx(m_Hinsyu, "002", 0)

                                SetCellValue_String(Spd1_Main, PI_FirstRow + .Fld(8).Dan, .Fld(8).Retu, m_Hinsyu(LIN_IDX).HIN_SYU_RM, False)
                                SetCellValue_Integer(Spd1_Main, PI_FirstRow + .Fld(41).Dan, .Fld(41).Retu, CInt(m_Hinsyu(LIN_IDX).HIN_SYU_BNR), False)

                                SetCellValue_Date(Spd1_Main, PI_FirstRow + .Fld(11).Dan, .Fld(11).Retu, "", False)
                                SetCellValue_String(Spd1_Main, PI_FirstRow + .Fld(21).Dan, .Fld(21).Retu, "", False)

                            End If

                        ' Transfer codes repeat the issue steps, and also reset the warehouse
                        ' fields when warehouse use is enabled and zero the cost unit price
                        ' together with Fld(13), Fld(38) and Fld(39).
                        Case "512", "522", "532"   '[移動]

                            If LST_HIN_CD_INP = "" Then '新規
                                SetCellValue_String(Spd1_Main, PI_FirstRow + .Fld(5).Dan, .Fld(5).Retu, "", False)
                                SetCellValue_String(Spd1_Main, PI_FirstRow + .Fld(6).Dan, .Fld(6).Retu, "", False)

                            Else

                                ' The warehouse code and lot are cleared and the warehouse index
                                ' goes back to 1 only when FK01.gunyUSE_SOUKO equals Ari;
                                ' otherwise those cells are left untouched.
                                If FK01.gunyUSE_SOUKO = genmKyokaKbn.Ari Then  'Mod 2015/12/09

                                    SetCellValue_String(Spd1_Main, PI_FirstRow + .Fld(32).Dan, .Fld(32).Retu, "", False) '売上_倉庫コード
                                    SetCellValue_String(Spd1_Main, PI_FirstRow + .Fld(7).Dan, .Fld(7).Retu, "", False)   '売上_倉庫_ﾛｯﾄNo
                                    SetCellValue_Integer(Spd1_Main, PI_FirstRow + .Fld(33).Dan, .Fld(33).Retu, 1, False) '売上_倉庫_Idx

                                End If

                                SetCellValue_String(Spd1_Main, PI_FirstRow + .Fld(40).Dan, .Fld(40).Retu, "002", False)

                                LIN_IDX = FK07_GetHinsyuIdx(m_Hinsyu, "002", 0)

                                SetCellValue_String(Spd1_Main, PI_FirstRow + .Fld(8).Dan, .Fld(8).Retu, m_Hinsyu(LIN_IDX).HIN_SYU_RM, False)
                                SetCellValue_Integer(Spd1_Main, PI_FirstRow + .Fld(41).Dan, .Fld(41).Retu, CInt(m_Hinsyu(LIN_IDX).HIN_SYU_BNR), False)

                                SetCellValue_Date(Spd1_Main, PI_FirstRow + .Fld(11).Dan, .Fld(11).Retu, "", False)
                                SetCellValue_String(Spd1_Main, PI_FirstRow + .Fld(21).Dan, .Fld(21).Retu, "", False)

                                ' The local is zeroed as well as the cell because LD_TANKA feeds
                                ' AutoCalc_Genka after the Select, so that calculation receives 0
                                ' rather than the entered price.
                                LD_TANKA = 0

                                SetCellValue_Decimal(Spd1_Main, PI_FirstRow + .Fld(12).Dan, .Fld(12).Retu, LD_TANKA, False)
                                SetCellValue_Decimal(Spd1_Main, PI_FirstRow + .Fld(13).Dan, .Fld(13).Retu, 0D, False)
                                SetCellValue_Decimal(Spd1_Main, PI_FirstRow + .Fld(38).Dan, .Fld(38).Retu, 0D, False)
                                SetCellValue_Decimal(Spd1_Main, PI_FirstRow + .Fld(39).Dan, .Fld(39).Retu, 0D, False)

                            End If

                        ' Same steps as the 512 group, line for line.
                        Case "513", "523", "533"   '[ﾄﾗﾝｽﾌｧｰ]

                            If LST_HIN_CD_INP = "" Then '新規
                                SetCellValue_String(Spd1_Main, PI_FirstRow + .Fld(5).Dan, .Fld(5).Retu, "", False)
                                SetCellValue_String(Spd1_Main, PI_FirstRow + .Fld(6).Dan, .Fld(6).Retu, "", False)

                            Else

                                If FK01.gunyUSE_SOUKO = genmKyokaKbn.Ari Then  'Mod 2015/12/09

                                    SetCellValue_String(Spd1_Main, PI_FirstRow + .Fld(32).Dan, .Fld(32).Retu, "", False) '売上_倉庫コード
                                    SetCellValue_String(Spd1_Main, PI_FirstRow + .Fld(7).Dan, .Fld(7).Retu, "", False)   '売上_倉庫_ﾛｯﾄNo
                                    SetCellValue_Integer(Spd1_Main, PI_FirstRow + .Fld(33).Dan, .Fld(33).Retu, 1, False) '売上_倉庫_Idx

                                End If

                                SetCellValue_String(Spd1_Main, PI_FirstRow + .Fld(40).Dan, .Fld(40).Retu, "002", False)

                                LIN_IDX = FK07_GetHinsyuIdx(m_Hinsyu, "002", 0)

                                SetCellValue_String(Spd1_Main, PI_FirstRow + .Fld(8).Dan, .Fld(8).Retu, m_Hinsyu(LIN_IDX).HIN_SYU_RM, False)
                                SetCellValue_Integer(Spd1_Main, PI_FirstRow + .Fld(41).Dan, .Fld(41).Retu, CInt(m_Hinsyu(LIN_IDX).HIN_SYU_BNR), False)

                                SetCellValue_Date(Spd1_Main, PI_FirstRow + .Fld(11).Dan, .Fld(11).Retu, "", False)
                                SetCellValue_String(Spd1_Main, PI_FirstRow + .Fld(21).Dan, .Fld(21).Retu, "", False)

                                LD_TANKA = 0

                                SetCellValue_Decimal(Spd1_Main, PI_FirstRow + .Fld(12).Dan, .Fld(12).Retu, LD_TANKA, False)
                                SetCellValue_Decimal(Spd1_Main, PI_FirstRow + .Fld(13).Dan, .Fld(13).Retu, 0D, False)
                                SetCellValue_Decimal(Spd1_Main, PI_FirstRow + .Fld(38).Dan, .Fld(38).Retu, 0D, False)
                                SetCellValue_Decimal(Spd1_Main, PI_FirstRow + .Fld(39).Dan, .Fld(39).Retu, 0D, False)

                            End If

                        ' Assembly code 591 makes the line a set child. A line with a product code
                        ' has Fld(12) to Fld(15) and Fld(36) to Fld(39) zeroed. With or without a
                        ' product code, Fld(58) is then set to 2 and the parent fields are copied
                        ' from the record above.
                        Case "591"   '[組立]

                            If LST_HIN_CD_INP = "" Then '新規
                                SetCellValue_String(Spd1_Main, PI_FirstRow + .Fld(5).Dan, .Fld(5).Retu, "", False)
                                SetCellValue_String(Spd1_Main, PI_FirstRow + .Fld(6).Dan, .Fld(6).Retu, "", False)

                            Else

                                SetCellValue_Date(Spd1_Main, PI_FirstRow + .Fld(11).Dan, .Fld(11).Retu, "", False)
                                SetCellValue_String(Spd1_Main, PI_FirstRow + .Fld(21).Dan, .Fld(21).Retu, "", False)

                                ' LD_TANKA and LD_BAITANKA are both zeroed, so AutoCalc_Genka and
                                ' AutoCalc_Kin receive 0 prices for this line.
                                LD_TANKA = 0
                                SetCellValue_Decimal(Spd1_Main, PI_FirstRow + .Fld(12).Dan, .Fld(12).Retu, LD_TANKA, False)
                                SetCellValue_Decimal(Spd1_Main, PI_FirstRow + .Fld(13).Dan, .Fld(13).Retu, 0D, False)

                                LD_BAITANKA = 0
                                SetCellValue_Decimal(Spd1_Main, PI_FirstRow + .Fld(14).Dan, .Fld(14).Retu, LD_BAITANKA, False)
                                SetCellValue_Decimal(Spd1_Main, PI_FirstRow + .Fld(15).Dan, .Fld(15).Retu, 0D, False)

                                SetCellValue_Decimal(Spd1_Main, PI_FirstRow + .Fld(36).Dan, .Fld(36).Retu, 0D, False)
                                SetCellValue_Decimal(Spd1_Main, PI_FirstRow + .Fld(37).Dan, .Fld(37).Retu, 0D, False)
                                SetCellValue_Decimal(Spd1_Main, PI_FirstRow + .Fld(38).Dan, .Fld(38).Retu, 0D, False)
                                SetCellValue_Decimal(Spd1_Main, PI_FirstRow + .Fld(39).Dan, .Fld(39).Retu, 0D, False)
                            End If

                            ' Flag value 2 is written for every 591 line, including one that has
                            ' no product code yet.
                            SetCellValue_Integer(Spd1_Main, PI_FirstRow + .Fld(58).Dan, .Fld(58).Retu, 2, False)

                            SetCellValue_String(Spd1_Main, PI_FirstRow + .Fld(59).Dan, .Fld(59).Retu, LST_OYA_CD, False)
                            SetCellValue_Decimal(Spd1_Main, PI_FirstRow + .Fld(60).Dan, .Fld(60).Retu, LDe_OYA_SUR, False)
                            SetCellValue_String(Spd1_Main, PI_FirstRow + .Fld(61).Dan, .Fld(61).Retu, LST_OYA_HIN_SYU_CD, False)
                            ' The classification read from Fld(62) of the line above is written to
                            ' Fld(62) of this line.
                            SetCellValue_Integer(Spd1_Main, PI_FirstRow + .Fld(62).Dan, .Fld(62).Retu, CInt(LEN_HIN_SYU_BNR), False)

                            ' Set number and in-set code are inherited unchanged, so consecutive
                            ' assembly lines share the set number of the record above.
                            SetCellValue_Integer(Spd1_Main, PI_FirstRow + .Fld(63).Dan, .Fld(63).Retu, LIN_SET_NO, False)
                            SetCellValue_Integer(Spd1_Main, PI_FirstRow + .Fld(64).Dan, .Fld(64).Retu, LIN_OYAKO_CD, False)

                        ' Any other item-type code, including an empty one, resets the record: the
                        ' product code and every dependent field are cleared, and quantity, prices
                        ' and amounts are zeroed.
                        Case Else   '上記以外

                            '伝区コード以外の値をクリア
                            SetCellValue_String(Spd1_Main, PI_FirstRow + .Fld(4).Dan, .Fld(4).Retu, "", False)
                            ' Fld(4) is cleared here too, unlike the other branches, so the line
                            ' returns to the state of a line with no product code.
                            SetCellValue_String(Spd1_Main, PI_FirstRow + .Fld(5).Dan, .Fld(5).Retu, "", False)
                            SetCellValue_String(Spd1_Main, PI_FirstRow + .Fld(6).Dan, .Fld(6).Retu, "", False)

                            ' Same warehouse rule as in the transfer branches.
                            If FK01.gunyUSE_SOUKO = genmKyokaKbn.Ari Then

                                SetCellValue_String(Spd1_Main, PI_FirstRow + .Fld(32).Dan, .Fld(32).Retu, "", False) '売上_倉庫コード
                                SetCellValue_String(Spd1_Main, PI_FirstRow + .Fld(7).Dan, .Fld(7).Retu, "", False)   '売上_倉庫_ﾛｯﾄNo
                                SetCellValue_Integer(Spd1_Main, PI_FirstRow + .Fld(33).Dan, .Fld(33).Retu, 1, False) '売上_倉庫_Idx

                            End If

                            SetCellValue_String(Spd1_Main, PI_FirstRow + .Fld(40).Dan, .Fld(40).Retu, "", False)
                            SetCellValue_String(Spd1_Main, PI_FirstRow + .Fld(8).Dan, .Fld(8).Retu, "", False)
                            SetCellValue_Integer(Spd1_Main, PI_FirstRow + .Fld(41).Dan, .Fld(41).Retu, 0, False)

                            ' Locals are zeroed alongside the cells because the code after the
                            ' Select reads LD_SUR, LD_TANKA and LD_BAITANKA, not the cells.
                            LD_SUR = 0
                            SetCellValue_Decimal(Spd1_Main, PI_FirstRow + .Fld(9).Dan, .Fld(9).Retu, LD_SUR, False)
                            SetCellValue_String(Spd1_Main, PI_FirstRow + .Fld(10).Dan, .Fld(10).Retu, "", False)
                            SetCellValue_Date(Spd1_Main, PI_FirstRow + .Fld(11).Dan, .Fld(11).Retu, "", False)
                            SetCellValue_String(Spd1_Main, PI_FirstRow + .Fld(21).Dan, .Fld(21).Retu, "", False)

                            LD_TANKA = 0
                            SetCellValue_Decimal(Spd1_Main, PI_FirstRow + .Fld(12).Dan, .Fld(12).Retu, LD_TANKA, False)
                            SetCellValue_Decimal(Spd1_Main, PI_FirstRow + .Fld(13).Dan, .Fld(13).Retu, 0D, False)

                            LD_BAITANKA = 0
                            SetCellValue_Decimal(Spd1_Main, PI_FirstRow + .Fld(14).Dan, .Fld(14).Retu, LD_BAITANKA, False)
                            SetCellValue_Decimal(Spd1_Main, PI_FirstRow + .Fld(15).Dan, .Fld(15).Retu, 0D, False)

                            SetCellValue_String(Spd1_Main, PI_FirstRow + .Fld(42).Dan, .Fld(42).Retu, "", False)
                            SetCellValue_String(Spd1_Main, PI_FirstRow + .Fld(18).Dan, .Fld(18).Retu, "", False)
                            SetCellValue_String(Spd1_Main, PI_FirstRow + .Fld(34).Dan, .Fld(34).Retu, "", False)
                            SetCellValue_String(Spd1_Main, PI_FirstRow + .Fld(22).Dan, .Fld(22).Retu, "", False)
                            SetCellValue_Integer(Spd1_Main, PI_FirstRow + .Fld(35).Dan, .Fld(35).Retu, 0, False)
                            SetCellValue_Decimal(Spd1_Main, PI_FirstRow + .Fld(36).Dan, .Fld(36).Retu, 0D, False)
                            SetCellValue_Decimal(Spd1_Main, PI_FirstRow + .Fld(37).Dan, .Fld(37).Retu, 0D, False)
                            SetCellValue_Decimal(Spd1_Main, PI_FirstRow + .Fld(38).Dan, .Fld(38).Retu, 0D, False)
                            SetCellValue_Decimal(Spd1_Main, PI_FirstRow + .Fld(39).Dan, .Fld(39).Retu, 0D, False)
                            SetCellValue_String(Spd1_Main, PI_FirstRow + .Fld(51).Dan, .Fld(51).Retu, "", False)

                            LD_BAIKNG = 0
                            SetCellValue_Decimal(Spd1_Main, PI_FirstRow + .Fld(52).Dan, .Fld(52).Retu, LD_BAIKNG, False)
                            SetCellValue_Decimal(Spd1_Main, PI_FirstRow + .Fld(53).Dan, .Fld(53).Retu, 0D, False)
                            SetCellValue_Decimal(Spd1_Main, PI_FirstRow + .Fld(54).Dan, .Fld(54).Retu, 0D, False)
                            SetCellValue_Decimal(Spd1_Main, PI_FirstRow + .Fld(55).Dan, .Fld(55).Retu, 0D, False)

                            ' Stock handling is set to NotNeed and stored as its integer value in
                            ' Fld(56); Fld(57) is zeroed with it.
                            LEN_ZAIKO_YOUHI = genmZaikoYouhi.NotNeed
                            SetCellValue_Integer(Spd1_Main, PI_FirstRow + .Fld(56).Dan, .Fld(56).Retu, CInt(LEN_ZAIKO_YOUHI), False)
                            SetCellValue_Integer(Spd1_Main, PI_FirstRow + .Fld(57).Dan, .Fld(57).Retu, 0, False)

                            ' If the record was a set parent on entry,
                            ' SpdInput_On_HinCd_Clear_SetHinOya runs before Fld(58) is reset
                            ' below, while the record still holds its set fields.
                            If LEN_SET_OYAKO_FL = genmSetOyakoFl.Oya Then
                                SpdInput_On_HinCd_Clear_SetHinOya(PI_FirstRow, True, True)
                            End If

                            ' Set fields Fld(58) to Fld(67) are reset last, so the record no
                            ' longer belongs to any set.
                            SetCellValue_Integer(Spd1_Main, PI_FirstRow + .Fld(58).Dan, .Fld(58).Retu, 0, False)
                            SetCellValue_String(Spd1_Main, PI_FirstRow + .Fld(59).Dan, .Fld(59).Retu, "", False)
                            SetCellValue_Decimal(Spd1_Main, PI_FirstRow + .Fld(60).Dan, .Fld(60).Retu, 0D, False)
                            SetCellValue_String(Spd1_Main, PI_FirstRow + .Fld(61).Dan, .Fld(61).Retu, "", False)
                            SetCellValue_Integer(Spd1_Main, PI_FirstRow + .Fld(62).Dan, .Fld(62).Retu, 0, False)
                            SetCellValue_Integer(Spd1_Main, PI_FirstRow + .Fld(63).Dan, .Fld(63).Retu, 0, False)
                            SetCellValue_Integer(Spd1_Main, PI_FirstRow + .Fld(64).Dan, .Fld(64).Retu, 0, False)
                            SetCellValue_Decimal(Spd1_Main, PI_FirstRow + .Fld(65).Dan, .Fld(65).Retu, 0D, False)
                            SetCellValue_Decimal(Spd1_Main, PI_FirstRow + .Fld(66).Dan, .Fld(66).Retu, 0D, False)
                            SetCellValue_Decimal(Spd1_Main, PI_FirstRow + .Fld(67).Dan, .Fld(67).Retu, 0D, False)

                    End Select

                End If

            End With

            ' Runs on every path, including a nonzero Fld(30), using the locals as they stand
            ' after the Select.
            With m_SpdInfo

                '原価金額の再計算
                AutoCalc_Genka(LD_SUR, LD_TANKA, m_Toksk.KNG_HSU_FL, LDe_Genka)
                ' Both calculations receive the sign-corrected or zeroed locals together with
                ' m_Toksk.KNG_HSU_FL, and their results come back in LDe_Genka and LDe_Kin.
                AutoCalc_Kin(LD_SUR, LD_BAITANKA, m_Toksk.KNG_HSU_FL, LDe_Kin)

                ' Each amount is written to its cell before its handler is called with False, so
                ' SpdInput_On_Genka and SpdInput_On_Kin run after the new amount is already in
                ' place.
                SetCellValue_Decimal(Spd1_Main, PI_FirstRow + .Fld(13).Dan, .Fld(13).Retu, LDe_Genka, False)

                SpdInput_On_Genka(PI_FirstRow, False)

                SetCellValue_Decimal(Spd1_Main, PI_FirstRow + .Fld(15).Dan, .Fld(15).Retu, LDe_Kin, False)

                SpdInput_On_Kin(PI_FirstRow, False)

                ' 組立なら子品の再計算
                If LSt_HIN_SYU_CD = "591" Then
                    ' Called only after this line's own amounts have been set, so the child
                    ' recalculation follows the updated assembly line.
                    SpdInput_On_Kousei_Sur(PI_FirstRow, True)
                End If

                ' セルの色の状態を設定
                SpdSetCellState_OneLine(PI_FirstRow)

                ' 明細の行追加OK
                If m_GamenKyoka.RowAdd = True Then

                    ' 最終行の場合 かつ 品種コードが590:振戻　又は591:組立
                    If PI_FirstRow = (Spd1_Main.RowCount - m_SpdInfo.DanSuu) AndAlso _
                      (LSt_HIN_SYU_CD = "590" Or LSt_HIN_SYU_CD = "591") Then

                        ' 明細の行削除OKの場合
                        If m_GamenKyoka.RowDel = True Then
                            ' ヘッダー列のLockを外しておく　※コピー時のデータが消えないようにするため
                            Spd1_Main.Cells(.Fld(0).Dan + PI_FirstRow, .Fld(0).Retu).Locked = False
                            ' The new record is appended only when row addition is permitted, the
                            ' item type is 590 or 591, and this is the last record, meaning
                            ' PI_FirstRow equals RowCount - DanSuu (e.g. 8 when RowCount is 10 and
                            ' DanSuu is 2). The header cell Fld(0) is unlocked and made editable
                            ' only if row deletion is also permitted. The record is then appended
                            ' at Spd1_Main.RowCount and the rows are renumbered.
                            SetCellState_Editable(Spd1_Main, .Fld(0).Dan + PI_FirstRow, .Fld(0).Retu, True)
                        End If

                        ' 新しい行を追加
                        SpdAddNewRow(Spd1_Main.RowCount)

                        ' 行番号の振り直し
                        SpdReNumber()

                    End If

                End If

            End With

            ' 合計、小計、粗利を表示する場合
            If PI_RefreshTotal = True Then
                ' 合計、小計、粗利の更新
                RefreshTotal(PI_FirstRow)
            End If

        Catch ex As Exception

            ' Frame 0 of a stack trace taken here is this method, so the message holds the
            ' exception text, a blank line, then the class and name of SpdInput_On_Denku rather
            ' than those of the method that threw.
            Dim currentStackTrace As New StackTrace()
            Dim currentStackFrame As StackFrame = currentStackTrace.GetFrame(0)
            LW_ERRMSG = ex.Message & vbCrLf & vbCrLf & currentStackFrame.GetMethod().ReflectedType.ToString() & vbCrLf & currentStackFrame.GetMethod().Name

        Finally
            ' Shown with C_GAMEN_NAME as the caption. The exception is not rethrown, so the caller
            ' continues and any cells written before the failure keep their new values.
            If LW_ERRMSG <> "" Then
                MessageBox.Show(LW_ERRMSG, C_GAMEN_NAME, OK, Exclamation)
            End If

        End Try

    End Sub

#End Region

End Class
