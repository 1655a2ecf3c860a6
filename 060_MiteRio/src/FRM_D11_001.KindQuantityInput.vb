' Recalculates one record of the spd1_Main grid after its product kind or quantity changes. Each
' record spans DanSuu grid rows, and every field sits at the record's first row plus the field's
' Dan offset, in column Retu. The methods that handle kind and quantity read their inputs from the
' record's cells and work out prices, amounts or shipment status. They write the results back and
' then pass the change on to the child rows that follow a set-parent record and share its set
' number. Prices are made positive and then multiplied by the TANKA_FUGO of the record's denku
' entry in m_DenkuUri. Exceptions are caught in each method and shown in a message box titled
' C_GAMEN_NAME, so they never reach the caller.
Option Strict Off
Option Explicit On

Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType


Partial Public Class FRM_D11_001
    Inherits FRM_COM01_001

    '------------------------------------------------------------------------------------
    '   定数定義
    '------------------------------------------------------------------------------------
#Region "定数定義"

    '画面タイトル

#End Region

    ' グリッド設定

    '検索対象となる受注データのキー

    '期間単価情報

    '伝区情報

    '開始日・終了日

    '単価取得のための引数


    '-------------------------------------------------------------------------------
    '   売り上げ数入力　（品種＝親小口　アクティブ行削除時　または　変更時）
    '-------------------------------------------------------------------------------
    Private Sub SpdInput_On_HinSyu(ByVal PI_FirstRow As Integer, _
                                        Optional ByVal PI_RefreshTotal As Boolean = True)
        ' Any text left here when the method ends is shown by the Finally block, whether it was
        ' set by the catch block or by the period-price lookup.
        Dim WW_ErrMsg As String = ""
        Dim WW_RtnSW As Integer
        Dim WW_GENTANKA_TNKP As Decimal '原単価
        Dim WW_UriTnk As Decimal '売上単価
        ' The follow-on recalculation after each price write runs only if this flag is True after
        ' the cell write; it starts as False.
        Dim WW_FlgAutoPriceCalc As Boolean = False

        Try

            '商品PTR
            Dim WW_SYOHIN As String
            '伝区PTR
            Dim WW_DENKU As String
            '商品CD
            Dim WW_SYO_CODE As String
            '品種区分
            Dim WW_HINSYU_KBN As FKDef.genmHinSyuBnr
            '数量
            Dim WW_SURY As Decimal
            '基本単価
            Dim WW_KIHON_TANKA As Decimal
            '契約料（税抜）
            Dim WW_KEIYAKU_RYOUG As Decimal
            '契約料（税込）
            Dim WW_KEIYAKU_RYOUI As Decimal
            '原価方法
            Dim WW_GENKA_HOUHOU As FKDef.genmGenkaHou
            '受注原価税込
            Dim WW_JTNKA_TNKI As Decimal
            '受注原価税抜
            Dim WW_JTNKA_TNKG As Decimal
            '原単価税抜
            Dim WW_GENTNK_TNKG As Decimal
            '原単価税込
            Dim WW_GENTNK_TNKI As Decimal
            '親子区分
            Dim WW_SET_OYAKO_FL As FKDef.genmSetOyakoFl
            '文字伝区の伝区コードINDEX
            Dim WW_DenkuUriIdx As Integer

            ' Every read below takes the cell at PI_FirstRow plus the field's Dan offset, so
            ' PI_FirstRow must be the first grid row of a record.
            With m_SpdInfo
                '伝区PTR
                With .Fld(fldId.DENKU_CD)
                    ' The denku code chooses which m_DenkuUri entry supplies the sign for both
                    ' prices at the end of the method.
                    WW_DENKU = SpdComm.GetCellValue_String(spd1_Main, PI_FirstRow + .Dan, .Retu)
                End With

                '文字伝区の伝区コードINDEXを取得
                WW_DenkuUriIdx = FK07.FK07_GetDenkuIdx(m_DenkuUri, WW_DENKU)

                '商品ＰＴＲ
                With .Fld(fldId.HIN_CD)
                    ' WW_SYOHIN and WW_SYO_CODE are read from the same HIN_CD cell; the price
                    ' lookups below use WW_SYOHIN.
                    WW_SYOHIN = SpdComm.GetCellValue_String(spd1_Main, PI_FirstRow + .Dan, .Retu)
                End With
                '商品CD
                With .Fld(fldId.HIN_CD)
                    WW_SYO_CODE = SpdComm.GetCellValue_String(spd1_Main, PI_FirstRow + .Dan, .Retu)
                End With
                '品種区分
                With .Fld(fldId.HIN_SYU_BNR)
                    ' The product kind chooses the pricing branch below: Rent_Ikkatu, Messon, or
                    ' any other kind.
                    WW_HINSYU_KBN = SpdComm.GetCellValue_Integer(spd1_Main, PI_FirstRow + .Dan, .Retu)
                End With
                '数量
                With .Fld(fldId.SUR)
                    WW_SURY = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu)
                End With
                '受注原価税抜
                With .Fld(fldId.GENTANKA)
                    WW_JTNKA_TNKG = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu)
                End With
                '受注原価税込
                With .Fld(fldId.GENTANKA)
                    WW_JTNKA_TNKI = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu)
                End With
                '契約料（税抜）
                With .Fld(fldId.TANKA)
                    WW_KEIYAKU_RYOUG = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu)
                End With
                '契約料（税込）
                With .Fld(fldId.TANKA)
                    WW_KEIYAKU_RYOUI = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu)
                End With
                '原価方法
                With .Fld(fldId.Hin_GENKA_HOU)
                    WW_GENKA_HOUHOU = SpdComm.GetCellValue_Integer(spd1_Main, PI_FirstRow + .Dan, .Retu)
                End With
                '原単価税抜
                With .Fld(fldId.GenTnk_Standard)
                    WW_GENTNK_TNKG = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu)
                End With
                '原単価税込
                With .Fld(fldId.GenTnk_LastSir)
                    WW_GENTNK_TNKI = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu)
                End With
                '基本単価
                With .Fld(fldId.Hin_HGEN_TNK_NUKI_RENT)
                    WW_KIHON_TANKA = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu)
                End With
                '親子区分
                With .Fld(fldId.SET_OYAKO_FL)
                    ' When this flag is Ko, both prices are forced to zero after the branch,
                    ' whatever the branch worked out.
                    WW_SET_OYAKO_FL = SpdComm.GetCellValue_Integer(spd1_Main, PI_FirstRow + .Dan, .Retu)
                End With

                '売上、移動以外の伝区は処理しない
                Select Case WW_DENKU
                    ' Only denku 520, 510 and 530 go on; any other code leaves the method without
                    ' changing a cell, and the Finally block shows nothing because no message was
                    ' set.
                    Case "520", "510", "530" '売上、移動
                    Case Else
                        '処理終了
                        Exit Sub
                End Select

                ' Each branch writes the end-date and period-code cells and sets both
                ' WW_GENTANKA_TNKP and WW_UriTnk before the shared signing step.
                Select Case WW_HINSYU_KBN
                    Case FKDef.genmHinSyuBnr.Rent_Ikkatu
                        Dim WW_KikanEndYmd As String
                        Dim WW_EndYmd As String

                        ' The period end date and the end date come from the form's text boxes,
                        ' not from the grid row.
                        WW_KikanEndYmd = Trim(txtKikanEndYmd.Text)
                        WW_EndYmd = Trim(txtEndYmd.Text)
                        '終了日用に入力された値をセットする
                        With .Fld(fldId.MEI_END_YMD)
                            ' In the Rent_Ikkatu case the row's end date copies the form's end
                            ' date, so the same value goes into every rental row that is
                            ' recalculated.
                            SpdComm.SetCellValue_Date(spd1_Main, PI_FirstRow + .Dan, .Retu, _
                                                      WW_EndYmd, False)
                        End With

                        ' With the DenUti tax setting the tax-included cost value is taken; with
                        ' any other setting the tax-excluded value is taken.
                        If m_Target.TAX_PROC_FL = FKDef.genmTaxProcFl.DenUti Then
                            '売上消費税内の為、単価を切替える
                            WW_GENTANKA_TNKP = WW_JTNKA_TNKI
                        Else
                            WW_GENTANKA_TNKP = WW_JTNKA_TNKG
                        End If

                        Dim WW_KIKAN_IDX As Integer

                        Dim WW_TNK_IDX As Integer

                        Dim WW_TNK_MARK2 As String = ""
                        Dim WW_KIKAN_END_YMD As String

                        WW_KIKAN_END_YMD = WW_KikanEndYmd

                        ' A blank period end date falls back to m_KjnDate.StartYmd, so the period
                        ' lookup then covers a single date.
                        If WW_KIKAN_END_YMD = "" Then
                            WW_KIKAN_END_YMD = m_KjnDate.StartYmd
                        End If

                        '期間単価に該当レンタル品が存在するかチェック
                        If m_KjnDate.StartYmd.Trim = "" _
                            Or WW_KIKAN_END_YMD.Trim = "" Then
                            ' With no usable dates the lookup is skipped, and index 0 of
                            ' m_KikanTnk and of its price list is used with an empty period mark.
                            WW_KIKAN_IDX = 0
                            WW_TNK_IDX = 0
                            WW_TNK_MARK2 = ""
                        Else
                            ' The lookup fills in the period index, the price index within that
                            ' period's list, and the mark written to the KIKAN cell; those indexes
                            ' then feed GetUriTnk_Rental.
                            WW_RtnSW = GetMatchIdxFromKikanTnkLst(WW_SYOHIN,
                                                                  m_KjnDate.StartYmd,
                                                                  WW_KIKAN_END_YMD,
                                                                  WW_KIKAN_IDX,
                                                                  WW_TNK_IDX,
                                                                  WW_TNK_MARK2,
                                                                  WW_ErrMsg,
                                                                  False)
                            ' A nonzero return leaves the method before any price is written; Exit
                            ' Sub inside Try still runs Finally, so a message the lookup put into
                            ' WW_ErrMsg is shown.
                            If WW_RtnSW <> 0 Then
                                '処理終了
                                Exit Sub
                            End If
                        End If

                        '期間CD（単価マーク2）にセットする
                        With .Fld(fldId.KIKAN)
                            ' The period mark found by the lookup, or an empty string, is written
                            ' to the period-code cell before the rental sales price is fetched.
                            SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Dan, .Retu, _
                                                        WW_TNK_MARK2, False)
                        End With

                        '売上単価セット
                        FK08.GetUriTnk_Rental(m_FK08UriTnkArg,
                                              WW_SYOHIN,
                                              m_KikanTnk(WW_KIKAN_IDX).KikanTnkLst,
                                              WW_TNK_IDX,
                                              WW_UriTnk,
                                              FKDef.genmKakerituYouhi.NotNeed)
                    ' For Messon rows the cost price is zero, and the sales price is the contract
                    ' fee read from the row's own TANKA cell, chosen by the same tax setting.
                    Case FKDef.genmHinSyuBnr.Messon
                        '終了日は空をセット
                        With .Fld(fldId.MEI_END_YMD)
                            SpdComm.SetCellValue_Date(spd1_Main, PI_FirstRow + .Dan, .Retu, _
                                                      "", False)
                        End With

                        '期間CD=空をセット
                        With .Fld(fldId.KIKAN)
                            SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Dan, .Retu, _
                                                        "", False)
                        End With

                        WW_GENTANKA_TNKP = 0
                        If m_Target.TAX_PROC_FL = FKDef.genmTaxProcFl.DenUti Then
                            WW_UriTnk = WW_KEIYAKU_RYOUI
                        Else
                            WW_UriTnk = WW_KEIYAKU_RYOUG
                        End If
                    ' Every other kind clears the end date and period code, takes the cost price
                    ' from the product's cost method, and fetches the sales price from the sales
                    ' price routine using the delivery code and the quantity.
                    Case Else
                        '終了日は空をセット
                        With .Fld(fldId.MEI_END_YMD)
                            SpdComm.SetCellValue_Date(spd1_Main, PI_FirstRow + .Dan, .Retu, _
                                                      "", False)
                        End With
                        '期間CD=空をセット
                        With .Fld(fldId.KIKAN)
                            SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Dan, .Retu, _
                                                        "", False)
                        End With

                        ' With the LastSir cost method the GenTnk_LastSir cell is used; with any
                        ' other method the GenTnk_Standard cell is used.
                        If WW_GENKA_HOUHOU = FKDef.genmGenkaHou.LastSir Then
                            WW_GENTANKA_TNKP = WW_GENTNK_TNKI
                        Else
                            WW_GENTANKA_TNKP = WW_GENTNK_TNKG
                        End If

                        '売上単価セット
                        Dim WW_SourceTbl As FK08.FK08GetUriTnk_SorceTable = FK08.FK08GetUriTnk_SorceTable.None
                        ' The quantity is passed in, so the price returned can depend on the
                        ' quantity entered; the source-table result is not used here.
                        FK08.GetUriTnk_Hanbai(m_FK08UriTnkArg,
                                              txtNounyuCd.Text,
                                              WW_SYOHIN, WW_SURY,
                                              WW_UriTnk, WW_SourceTbl,
                                              FKDef.genmKakerituYouhi.NotNeed)
                End Select

                ' Child rows of a set carry no price of their own, so both prices are zeroed
                ' before signing; zero stays zero after signing.
                If WW_SET_OYAKO_FL = FKDef.genmSetOyakoFl.Ko Then
                    WW_GENTANKA_TNKP = 0
                    WW_UriTnk = 0
                End If

                '上記で算出した原単価・売上単価に伝区符号を乗算する
                WW_GENTANKA_TNKP = Math.Abs(WW_GENTANKA_TNKP) * m_DenkuUri(WW_DenkuUriIdx).TANKA_FUGO
                ' The cost price was signed on the line above: its absolute value times
                ' TANKA_FUGO, so if the factor were -1, both 1200 and -1200 would be stored as
                ' -1200.
                With .Fld(fldId.GENTANKA)
                    SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu, _
                                                 WW_GENTANKA_TNKP, WW_FlgAutoPriceCalc)
                End With
                ' With False as the second argument the cost-price handler does not refresh
                ' totals; that is left to the single RefreshTotal call at the end.
                If WW_FlgAutoPriceCalc = True Then
                    '原単価変更時の自動計算処理を呼ぶ
                    SpdInput_On_GenTanka(PI_FirstRow, False)
                End If

                ' The sales price is signed the same way as the cost price, so a price the lookup
                ' returns as negative cannot flip the sign that the denku sets.
                WW_UriTnk = Math.Abs(WW_UriTnk) * m_DenkuUri(WW_DenkuUriIdx).TANKA_FUGO

                ' The sales price is written only after the cost price, so a follow-on
                ' recalculation for the cost price sees the old sales price.
                With .Fld(fldId.TANKA)
                    SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu, _
                                                 WW_UriTnk, WW_FlgAutoPriceCalc)
                End With
                ' The same rule applies here: the sales-price handler is called without a totals
                ' refresh.
                If WW_FlgAutoPriceCalc = True Then
                    '単価変更時の自動計算処理を呼ぶ
                    SpdInput_On_Tanka(PI_FirstRow, False)
                End If

                '単価項目色付け処理
                SpdSetCellState_OneLine(PI_FirstRow)

                ' Callers that recalculate many rows can pass False and refresh totals once
                ' afterwards.
                If PI_RefreshTotal = True Then
                    '合計行算出処理 
                    RefreshTotal(PI_FirstRow)
                End If
            End With

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is this method, so the message names this class and
            ' method instead of the place where the exception was thrown.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            WW_ErrMsg = ex.Message _
                        & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString _
                        & vbCrLf & st.GetMethod.Name
        Finally
            ' An empty message means the method finished or exited early without error, and no box
            ' is shown.
            If WW_ErrMsg <> "" Then
                MessageBox.Show(WW_ErrMsg, C_GAMEN_NAME, _
                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    '-------------------------------------------------------------------------------
    '   品種入力　（セット親行　変更時　子行へ複写）
    '-------------------------------------------------------------------------------
    Private Sub SpdInput_On_HinSyu_SetOya(ByVal PI_FirstRow As Integer, _
                                                   Optional ByVal PI_RefreshTotal As Boolean = True)
        ' Applies a set parent's product to the child rows that follow it and reprices the parent
        ' and each child; PI_RefreshTotal is accepted but not passed on, so each inner call
        ' refreshes totals.
        Dim WW_ErrMsg As String = ""
        Dim WW_RowDAN As Integer
        Dim WW_syoCode As String
        Dim WW_syoName As String
        Dim WW_hinSyuKbn As FKDef.genmHinSyuBnr
        Dim WW_setOya As Integer
        Dim WW_setNo As Integer
        Dim WW_setNo2 As Integer

        Try
            ' The parent's values are read before SpdInput_On_HinSyu runs, so the children get the
            ' code, name and kind as they were entered, before any repricing.
            With m_SpdInfo
                '商品Cd
                With .Fld(fldId.HIN_CD)
                    WW_syoCode = SpdComm.GetCellValue_String(spd1_Main, PI_FirstRow + .Dan, .Retu)
                End With
                '商品名
                With .Fld(fldId.HIN_NM1)
                    WW_syoName = SpdComm.GetCellValue_String(spd1_Main, PI_FirstRow + .Dan, .Retu)
                End With
                '品種区分
                With .Fld(fldId.HIN_SYU_BNR)
                    WW_hinSyuKbn = SpdComm.GetCellValue_Integer(spd1_Main, PI_FirstRow + .Dan, .Retu)
                End With
                'セット番号
                With .Fld(fldId.SET_OYA_MEI_KEY)
                    ' The set number links a parent to its children; only rows whose
                    ' SET_OYA_MEI_KEY equals this value are changed.
                    WW_setNo = SpdComm.GetCellValue_Integer(spd1_Main, PI_FirstRow + .Dan, .Retu)
                End With

                ' The parent is repriced first with the default totals refresh.
                SpdInput_On_HinSyu(PI_FirstRow)

                '同じセットの子行にもアクティブ行とおなじ値をセットする
                For WW_RowDAN = (PI_FirstRow + m_SpdInfo.DanSuu) To _
                                    (spd1_Main.RowCount - 1) Step .DanSuu

                    '親子区分
                    With .Fld(fldId.SET_OYAKO_FL)
                        ' The scan starts at the record after the parent and moves one record
                        ' (DanSuu rows) at a time to the last grid row.
                        WW_setOya = SpdComm.GetCellValue_Integer(spd1_Main, WW_RowDAN + .Dan, .Retu)
                    End With
                    'セット番号
                    With .Fld(fldId.SET_OYA_MEI_KEY)
                        WW_setNo2 = SpdComm.GetCellValue_Integer(spd1_Main, WW_RowDAN + .Dan, .Retu)
                    End With

                    '同じセットの子行でなければ終了
                    If WW_setOya <> FKDef.genmSetOyakoFl.Ko OrElse
                            WW_setNo <> WW_setNo2 Then
                        ' The scan stops at the first record that is not a Ko row of the same set,
                        ' so children must come directly after their parent; a later child past a
                        ' gap is not reached.
                        Exit For
                    End If

                    '商品CD複写
                    With .Fld(fldId.HIN_CD)
                        ' The product code is written both to HIN_CD and, two writes below, to
                        ' SET_OYA_DENKU_CD.
                        SpdComm.SetCellValue_String(spd1_Main, WW_RowDAN + .Dan, .Retu, WW_syoCode, False)
                    End With
                    '商品名複写
                    With m_SpdInfo.Fld(fldId.HIN_NM1)
                        SpdComm.SetCellValue_String(spd1_Main, WW_RowDAN + .Dan, .Retu, WW_syoName, False)
                    End With
                    ' The product code copied to SET_OYA_DENKU_CD keeps the child tied to the
                    ' parent's product.
                    With .Fld(fldId.SET_OYA_DENKU_CD)
                        SpdComm.SetCellValue_String(spd1_Main, WW_RowDAN + .Dan, .Retu, WW_syoCode, False)
                    End With
                    ' The kind is written to the DENKU_RM cell; the child's HIN_SYU_BNR cell is
                    ' not written here.
                    With .Fld(fldId.DENKU_RM)
                        SpdComm.SetCellValue_Integer(spd1_Main, WW_RowDAN + .Dan, .Retu, WW_hinSyuKbn, False)
                    End With

                    ' The child is repriced from its own cells; its SET_OYAKO_FL is Ko, because
                    ' the check above passed, so SpdInput_On_HinSyu stores zero for both of its
                    ' prices.
                    SpdInput_On_HinSyu(WW_RowDAN)
                Next
            End With

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            WW_ErrMsg = ex.Message _
                        & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString _
                        & vbCrLf & st.GetMethod.Name
        Finally
            If WW_ErrMsg <> "" Then
                MessageBox.Show(WW_ErrMsg, C_GAMEN_NAME, _
                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    '------------------------------------------------------------------------------------------
    '   オンイベント　予定数（数量）　（アクティブ行変更時　アクティブセル変更時  値変更時）
    '------------------------------------------------------------------------------------------
    Private Sub SpdInput_On_Sur(ByVal PI_FirstRow As Integer, _
                                Optional ByVal PI_RefreshTotal As Boolean = True)
        ' Recalculates a record after its quantity changes: shipment status, a possible
        ' quantity-based sales price, cost and sales amounts, and, for a set parent, the planned
        ' quantity and the children's quantities.
        Dim WW_ErrMsg As String = ""
        Dim WW_FlgAutoPriceCalc As Boolean = False '自動計算可否
        Dim WW_denku As String
        Dim WW_SYOHIN As String '商品PTR
        Dim WW_DenkuUriIdx As Integer
        Dim WW_AutoSyukkaKbn As Integer '出荷完納区分の自動計算可否
        Dim WW_SURY As Decimal '数量
        Dim WW_janTnkaG As Decimal '原単価
        Dim WW_KBNTNK_TNKG As Decimal '売上単価
        Dim WW_kinGK As Decimal '原価金額
        Dim WW_kinRI As Decimal '売上金額
        Dim WW_SYUSURY As Decimal     '出荷数
        Dim WW_yoteiSur As Decimal '予定数
        Dim WW_syuKaFl As FKDef.genmSyukkaFl '出荷完納区分（元のデータ）
        Dim WW_SYUKKAKBN As FKDef.genmSyukkaFl '出荷完納区分（自動計算）

        Try
            Dim WW_todouFukenKbn As FKDef.genmSetOyakoFl
            Dim WW_SetNo As Integer
            Dim WW_housiki As FKDef.genmHinSyuBnr
            Dim WW_syoCode As String
            Dim WW_RowDAN As Integer
            Dim WW_SetOya As Integer
            Dim WW_SetNo2 As Integer

            ' Everything below reads from and writes to the record that starts at PI_FirstRow,
            ' except the child rows in the loop at the end.
            With m_SpdInfo
                '出荷完納区分（自動計算） = 0の場合出荷区分の計算は行わない 
                With .Fld(fldId.SYUKKA_FL)
                    ' WW_AutoSyukkaKbn and WW_syuKaFl are both read from this SYUKKA_FL cell, so a
                    ' zero status in the cell turns off the shipment-status calculation.
                    WW_AutoSyukkaKbn = SpdComm.GetCellValue_Integer(spd1_Main, PI_FirstRow + .Dan, .Retu)
                End With
                'データ伝区取得
                With .Fld(fldId.DENKU_CD)
                    WW_denku = SpdComm.GetCellValue_String(spd1_Main, PI_FirstRow + .Dan, .Retu)
                End With

                '文字伝区の伝区コードINDEXを取得 
                WW_DenkuUriIdx = FK07.FK07_GetDenkuIdx(m_DenkuUri, WW_denku)

                '商品ptr（明細）
                With .Fld(fldId.HIN_CD)
                    WW_SYOHIN = SpdComm.GetCellValue_String(spd1_Main, PI_FirstRow + .Dan, .Retu)
                End With
                '商品CD
                With .Fld(fldId.HIN_CD)
                    WW_syoCode = SpdComm.GetCellValue_String(spd1_Main, PI_FirstRow + .Dan, .Retu)
                End With
                '品種（明細）
                With .Fld(fldId.HIN_SYU_BNR)
                    WW_housiki = SpdComm.GetCellValue_Integer(spd1_Main, PI_FirstRow + .Dan, .Retu)
                End With
                '数量
                With .Fld(fldId.SUR)
                    WW_SURY = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu)
                End With
                '原単価
                With .Fld(fldId.GENTANKA)
                    WW_janTnkaG = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu)
                End With
                '売上単価
                With .Fld(fldId.TANKA)
                    WW_KBNTNK_TNKG = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu)
                End With
                '出荷完納区分
                With .Fld(fldId.SYUKKA_FL)
                    ' The stored status is compared with the computed one, so the cell is written
                    ' only when the value changes.
                    WW_syuKaFl = SpdComm.GetCellValue_Integer(spd1_Main, PI_FirstRow + .Dan, .Retu)
                End With
                '手動出荷数
                With .Fld(fldId.SyukkaSur_Other)
                    WW_SYUSURY = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu)
                End With
                '予定数
                With .Fld(fldId.HENK_YMD_Min)
                    ' The planned quantity is read from the HENK_YMD_Min field.
                    WW_yoteiSur = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu)
                End With
                '親子区分
                With .Fld(fldId.SET_OYAKO_FL)
                    WW_todouFukenKbn = SpdComm.GetCellValue_Integer(spd1_Main, PI_FirstRow + .Dan, .Retu)
                End With
                'セット番号
                With .Fld(fldId.SET_OYA_MEI_KEY)
                    WW_SetNo = SpdComm.GetCellValue_Integer(spd1_Main, PI_FirstRow + .Dan, .Retu)
                End With

                ' WW_SYUKKAKBN is set only inside this block; the later uses check
                ' WW_AutoSyukkaKbn first, so they never read it unset.
                If WW_AutoSyukkaKbn <> 0 Then
                    ' For example, a quantity of 3 plus a manual shipped quantity of 2 against a
                    ' plan of 5 gives All, while a quantity of 2 gives 4 < 5 and so Itibu; a plan
                    ' of 0 always gives All.
                    If WW_SURY + WW_SYUSURY >= WW_yoteiSur OrElse WW_yoteiSur = 0 Then
                        '数量＋手動出荷数>=予定数の場合、出荷完納区分＝完納
                        WW_SYUKKAKBN = FKDef.genmSyukkaFl.All
                    Else
                        WW_SYUKKAKBN = FKDef.genmSyukkaFl.Itibu
                    End If

                    '出荷完納区分を比較し、異なる場合はセットする
                    If WW_SYUKKAKBN <> WW_syuKaFl Then
                        '自動設定区分＝0の場合、一部はセットしない
                        If Not (gunyURI_AUTO_SYUKKAKBN = 0 AndAlso WW_SYUKKAKBN = FKDef.genmSyukkaFl.Itibu) Then
                            'セット
                            With .Fld(fldId.SYUKKA_FL)
                                ' The status is written only when it differs from the stored one,
                                ' and an Itibu result is not written when gunyURI_AUTO_SYUKKAKBN
                                ' is 0.
                                SpdComm.SetCellValue_Integer(spd1_Main, PI_FirstRow + .Dan, .Retu,
                                                             WW_SYUKKAKBN, False)
                            End With
                        End If
                    End If

                End If

                ' The sales price is fetched again only when gunyTOKHIN_TANKA_KBN is 2 or more and
                ' the denku is one of the six listed codes.
                If gunyTOKHIN_TANKA_KBN >= 2 Then
                    ' This check lists 511, 521 and 531 as well as the three codes that
                    ' SpdInput_On_HinSyu accepts.
                    If WW_denku = "510" OrElse
                            WW_denku = "520" OrElse
                            WW_denku = "530" OrElse
                            WW_denku = "511" OrElse
                            WW_denku = "521" OrElse
                            WW_denku = "531" Then

                        '商品が入力されていたら売上単価を再取得する
                        If WW_SYOHIN <> "" AndAlso
                           WW_housiki <> FKDef.genmHinSyuBnr.Rent_Ikkatu AndAlso
                           WW_housiki <> FKDef.genmHinSyuBnr.Messon Then

                            ' The price is fetched into a separate variable so that a failed or
                            ' unsuitable lookup leaves the price read from the grid unchanged.
                            Dim WW_KBNTNK_TNKG_Sub As Decimal
                            '単価計算に必要となる売上単価を再取得
                            WW_KBNTNK_TNKG_Sub = 0

                            Dim WW_SourceTbl As FK08.FK08GetUriTnk_SorceTable = FK08.FK08GetUriTnk_SorceTable.None
                            ' The new price is used only if the call returns 0 and reports SurTnk
                            ' as its source; with any other source the price on the row stays, and
                            ' the amounts below use it.
                            If FK08.GetUriTnk_Hanbai(m_FK08UriTnkArg,
                                                      txtNounyuCd.Text,
                                                      WW_SYOHIN, WW_SURY,
                                                      WW_KBNTNK_TNKG_Sub, WW_SourceTbl,
                                                      FKDef.genmKakerituYouhi.NotNeed) = 0 AndAlso WW_SourceTbl = FK08.FK08GetUriTnk_SorceTable.SurTnk Then

                                ' The price is signed with the denku's TANKA_FUGO, as in
                                ' SpdInput_On_HinSyu, before it is written and used for the sales
                                ' amount.
                                WW_KBNTNK_TNKG = Math.Abs(WW_KBNTNK_TNKG_Sub) * m_DenkuUri(WW_DenkuUriIdx).TANKA_FUGO
                                '売上単価セット
                                With .Fld(fldId.TANKA)
                                    SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu, WW_KBNTNK_TNKG, False)
                                End With
                            End If
                        End If

                    End If
                End If

                '原価金額     数量×原単価
                Call AutoCalc_Genka(WW_SURY, WW_janTnkaG, m_Toksk.KNG_HSU_FL, WW_kinGK)
                '売上金額     数量×売上単価
                Call AutoCalc_Kin(WW_SURY, WW_KBNTNK_TNKG, m_Toksk.KNG_HSU_FL, WW_kinRI)

                ' The cost amount from AutoCalc_Genka (quantity, cost price and
                ' m_Toksk.KNG_HSU_FL) is written first, and the sales amount from AutoCalc_Kin
                ' follows.
                With .Fld(fldId.GENKA)
                    SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu, _
                                                 WW_kinGK, WW_FlgAutoPriceCalc)
                End With


                ' Follow-on handlers are called with False, so totals are refreshed once at the
                ' end and not by each handler.
                If WW_FlgAutoPriceCalc = True Then
                    '原価金額変更時の自動計算処理を呼ぶ
                    Call SpdInput_On_Genka(PI_FirstRow, False)
                End If

                ' WW_kinRI uses the re-fetched price when one was applied above, otherwise the
                ' TANKA cell's value.
                With .Fld(fldId.KIN)
                    SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu, _
                                                 WW_kinRI, WW_FlgAutoPriceCalc)
                End With
                If WW_FlgAutoPriceCalc = True Then
                    '売上金額変更時の自動計算処理を呼ぶ
                    Call SpdInput_On_Kin(PI_FirstRow, False)
                End If


                ' Only a set parent passes its quantity on; child and ordinary rows stop after
                ' their own amounts.
                If WW_todouFukenKbn = FKDef.genmSetOyakoFl.Oya Then
                    '親の数量を予定数にセット
                    With .Fld(fldId.JyuSur)
                        ' The parent's planned-quantity cell takes the quantity just entered,
                        ' matching the JyuSur value that SpdInput_On_Sur_SetKo writes to each
                        ' child.
                        SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu, _
                                                     WW_SURY, False)
                    End With

                    ' This scan goes on to the last grid row and does not stop at the first
                    ' non-matching record, so every Ko row with the same set number is updated.
                    For WW_RowDAN = (PI_FirstRow + m_SpdInfo.DanSuu) To _
                                        (spd1_Main.RowCount - 1) Step m_SpdInfo.DanSuu
                        '親子区分
                        With .Fld(fldId.SET_OYAKO_FL)
                            WW_SetOya = SpdComm.GetCellValue_Integer(spd1_Main, WW_RowDAN + .Dan, .Retu)
                        End With
                        'セット番号
                        With .Fld(fldId.SET_OYA_MEI_KEY)
                            WW_SetNo2 = SpdComm.GetCellValue_Integer(spd1_Main, WW_RowDAN + .Dan, .Retu)
                        End With

                        ' A child qualifies by its Ko flag and an equal SET_OYA_MEI_KEY; rows from
                        ' other sets are skipped but not treated as the end of the scan.
                        If WW_SetOya = FKDef.genmSetOyakoFl.Ko AndAlso WW_SetNo2 = WW_SetNo Then
                            '同じセットの子行に対して行う

                            ' 親行で出荷区分を算出していない場合、出荷区分は引き継がない
                            If WW_AutoSyukkaKbn <> 0 AndAlso WW_SYUKKAKBN <> WW_syuKaFl Then
                                '自動設定区分＝0の場合、一部はセットしない
                                If Not (gunyURI_AUTO_SYUKKAKBN = 0 AndAlso WW_SYUKKAKBN = FKDef.genmSyukkaFl.Itibu) Then
                                    'セット
                                    With .Fld(fldId.SYUKKA_FL)
                                        ' A child gets the parent's new status only when the
                                        ' parent computed one that differs from the parent's
                                        ' stored status, under the same Itibu rule as for the
                                        ' parent.
                                        SpdComm.SetCellValue_Integer(spd1_Main, WW_RowDAN + .Dan, .Retu,
                                                                     WW_SYUKKAKBN, False)
                                    End With
                                End If
                            End If

                            '子行の数量を算出
                            SpdInput_On_Sur_SetKo(WW_RowDAN, WW_SURY)

                        End If
                    Next
                End If

                ' This runs after the children are updated, so the totals include their new
                ' quantities.
                If PI_RefreshTotal = True Then
                    '合計行算出処理 
                    RefreshTotal(PI_FirstRow)
                End If
            End With

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            WW_ErrMsg = ex.Message _
                        & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString _
                        & vbCrLf & st.GetMethod.Name
        Finally
            If WW_ErrMsg <> "" Then
                MessageBox.Show(WW_ErrMsg, C_GAMEN_NAME, _
                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    '----------------------------------------------------------------------------------------------
    '   数量入力　（品種＝子・孫・ひ孫）
    '----------------------------------------------------------------------------------------------
    Private Sub SpdInput_On_Sur_SetKo(ByVal PI_FirstRow As Integer, _
                                      ByVal PI_Sur As Decimal)
        ' Sets a child row's quantity to the parent quantity times the child's KOUSEI_SUR cell,
        ' rounded, and stores the parent quantity as the child's planned quantity; the child's
        ' amounts are not recalculated here.
        Dim WW_ErrMsg As String = ""
        Dim WW_RowErr As Boolean = False
        Dim WW_suryou As Decimal
        Dim WW_newSuryou As Decimal
        Dim WW_kobanSu As Decimal

        Try
            With m_SpdInfo
                '使用数
                With .Fld(fldId.KOUSEI_SUR)
                    ' A blank or zero KOUSEI_SUR gives the child a quantity of zero.
                    WW_suryou = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu)
                End With
                ' For example, a parent quantity of 3 and a KOUSEI_SUR of 2.5 give 7.5 before
                ' rounding.
                WW_newSuryou = PI_Sur * WW_suryou

                '計量小数点以下桁数にて端数処理
                WW_kobanSu = COM07_RoundDecimal(WW_newSuryou, gKetaSUR_SYOSU_CALC, COM07.Com07_RoundKbn.UpDown, False)

                '数量に設定値セット
                With .Fld(fldId.SUR)
                    ' The value is rounded to gKetaSUR_SYOSU_CALC decimal places in UpDown mode by
                    ' COM07_RoundDecimal before it is written to the SUR cell.
                    SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu, _
                                                 WW_kobanSu, WW_RowErr)
                End With

                '予定数セット
                With .Fld(fldId.JyuSur)
                    ' The unrounded parent quantity, not the child's product, goes into JyuSur.
                    SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu, _
                                                 PI_Sur, WW_RowErr)
                End With
            End With

        Catch ex As Exception
            ' Errors are shown here, not passed to SpdInput_On_Sur, so the parent loop goes on to
            ' the next child even after one child fails.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            WW_ErrMsg = ex.Message _
                        & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString _
                        & vbCrLf & st.GetMethod.Name
        Finally
            If WW_ErrMsg <> "" Then
                MessageBox.Show(WW_ErrMsg, C_GAMEN_NAME, _
                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

End Class
