' Resets one voucher line of the sales-entry grid spd1_Main to its empty state and, in a second
' routine, also removes the detail rows tied to that line. Each cell is found through
' m_SpdInfo.Fld, where Dan is the row offset within a multi-row line block and Retu is the column,
' so a line that starts at PI_FirstRow is cleared cell by cell. SpdInput_On_JLineNo_Clear_SetOya
' first reads the line's Number_Key and then calls SpdInput_On_JLineNo_Clear. It then scans the
' grid from the bottom up for Syubetu 2 blocks that carry the same key, and removes them. Both
' routines finish by reapplying the line's cell state and can refresh totals. They show exceptions
' in a message box instead of passing them on.
Option Strict On
Option Explicit On

Imports FarPoint.Win.Spread

Imports CASTCommon
Imports FKCommon
'******************************************************************************
'*  [ｼｽﾃﾑ名]    AstemおまかせＨＢシリーズ
'*  [機能]      売上入力処理
'*  [備考]      
'******************************************************************************
Partial Public Class FRM_D11_001
    Inherits FRM_COM01_001
#Region "メンバー定数宣言"

#End Region

#Region "型定義"
#End Region
#Region "メンバー変数宣言"

#End Region

#Region "伝票行(データ無し及び伝票クリア)"
    ''' <summary>
    ''' 伝票行(データ無し及び伝票クリア)
    ''' </summary>
    ''' <param name="PI_FirstRow">削除する先頭行index</param>
    ''' <remarks></remarks>
    Private Sub SpdInput_On_JLineNo_Clear(ByVal PI_FirstRow As Integer, Optional ByVal PI_RefreshTotal As Boolean = True)

        ' strThisSubName doubles as an error flag: it stays empty on success, and the Finally
        ' block shows a message only when the Catch block has filled it.
        Dim strThisSubName As String = ""

        Try

            ' Every write below goes to row PI_FirstRow + .Dan and column .Retu taken from the
            ' field layout. PI_FirstRow must therefore be the first grid row of a line block, or
            ' the values land in the neighbouring line.
            With m_SpdInfo

                '末金額
                With .Fld(SpdComm2.gtypSpdCol.UritateHibetu)
                    Call SpdComm.SetCellValue_Integer(spd1_Main, PI_FirstRow + .Dan, .Retu, 0, False)
                End With
                '商品名
                With .Fld(SpdComm2.gtypSpdCol.Syouhin_Mei)
                    Call SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Dan, .Retu, "", False)
                End With
                '出荷予定日
                With .Fld(SpdComm2.gtypSpdCol.Deliver_Date)
                    ' The shipping date is reset to -1, not to the 0 that the other integer cells
                    ' here receive.
                    Call SpdComm.SetCellValue_Integer(spd1_Main, PI_FirstRow + .Dan, .Retu, -1, False)
                End With
                '出荷指示数
                With .Fld(SpdComm2.gtypSpdCol.Deliver_Siji)
                    Call SpdComm.SetCellValue_Integer(spd1_Main, PI_FirstRow + .Dan, .Retu, 0, False)
                End With
                '出荷数
                With .Fld(SpdComm2.gtypSpdCol.Deliver_Lot)
                    Call SpdComm.SetCellValue_Integer(spd1_Main, PI_FirstRow + .Dan, .Retu, 0, False)
                End With
                '伝票区分
                With .Fld(SpdComm2.gtypSpdCol.DenpyoKbn)
                    ' The voucher class code and name are not blanked. Both take the default entry
                    ' m_DenkuUri(m_nInitDenkuIdx), so a cleared line still shows a class, and the
                    ' code and name always come from the same entry.
                    Call SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Dan, .Retu, m_DenkuUri(m_nInitDenkuIdx).DENKU_CD, False)
                End With
                '伝票名称
                With .Fld(SpdComm2.gtypSpdCol.DenpyoKbnNm)
                    Call SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Dan, .Retu, m_DenkuUri(m_nInitDenkuIdx).DENKU_RM, False)
                End With


                'HB連携データ
                'HB連携扱者コード
                With .Fld(SpdComm2.gtypSpdCol.TantousyaNCD)
                    Call SpdComm.SetCellValue_Integer(spd1_Main, PI_FirstRow + .Dan, .Retu, 0, False)
                End With
                '明細区分
                With .Fld(SpdComm2.gtypSpdCol.MeisaiKbn)
                    Call SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Dan, .Retu, "", False)
                End With
                '(変更前)商品CD
                With .Fld(SpdComm2.gtypSpdCol.Henkou_Syouhin_CD)
                    Call SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Dan, .Retu, "", False)
                End With

                '(変更前)税区分
                With .Fld(SpdComm2.gtypSpdCol.Sire_Zeikbn)
                    Call SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Dan, .Retu, "", False)
                End With

                '[DEBUG]必要とは限らない(リアルタイムに変わるため)
                If FK01.gunyUSE_SOUKO = FKDef.genmKyokaKbn.Ari Then
                    '(変更前)倉庫CD
                    With .Fld(SpdComm2.gtypSpdCol.HBF_SOUKO_CD)
                        ' The warehouse cells are written only when FK01.gunyUSE_SOUKO equals
                        ' genmKyokaKbn.Ari; otherwise they keep their previous contents. Code and
                        ' name are blanked, but the change flag below is set to 1 rather than 0.
                        Call SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Dan, .Retu, "", False)
                    End With
                    '(変更前)倉庫名
                    With .Fld(SpdComm2.gtypSpdCol.Souko_Mei)
                        Call SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Dan, .Retu, "", False)
                    End With
                    '元倉庫CD変更フラグ
                    With .Fld(SpdComm2.gtypSpdCol.HBF_SOUHEN_FLG)
                        Call SpdComm.SetCellValue_Integer(spd1_Main, PI_FirstRow + .Dan, .Retu, 1, False)
                    End With
                End If

                '品目
                With .Fld(SpdComm2.gtypSpdCol.HBF_HINMOKU_CD)
                    Call SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Dan, .Retu, "", False)
                End With

                '単位CD2 (area1)
                With .Fld(SpdComm2.gtypSpdCol.Tani_CD2)
                    Call SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Dan, .Retu, "", False)
                End With
                '換算入数 (area1)
                With .Fld(SpdComm2.gtypSpdCol.Tokusyoukobai_a)
                    Call SpdComm.SetCellValue_Integer(spd1_Main, PI_FirstRow + .Dan, .Retu, 0, False)
                End With
                '数量1 単位CD1 (１段目) (area1)
                With .Fld(SpdComm2.gtypSpdCol.Suu)
                    Call SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu, 0, False)
                End With
                '単位CD1 (area1)
                With .Fld(SpdComm2.gtypSpdCol.Tani_CD1)
                    Call SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Dan, .Retu, "", False)
                End With
                '売上日付
                With .Fld(SpdComm2.gtypSpdCol.DeliveryDate)
                    ' The sales date is cleared through the date setter with an empty string
                    ' rather than a numeric zero.
                    Call SpdComm.SetCellValue_Date(spd1_Main, PI_FirstRow + .Dan, .Retu, "", False)
                End With

                '(担当者登録時自動表示分)売上単価
                With .Fld(SpdComm2.gtypSpdCol.Hontai_Tanka)
                    Call SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Dan, .Retu, "", False)
                End With
                '売上金額
                With .Fld(SpdComm2.gtypSpdCol.Ari_Kingaku)
                    Call SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu, Decimal.Zero, False)
                End With

                '外税金額
                With .Fld(SpdComm2.gtypSpdCol.SotoZeiKngk)
                    Call SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu, 0, False)
                End With
                '内税金額
                With .Fld(SpdComm2.gtypSpdCol.UtiZeiKngk)
                    Call SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu, 0, False)
                End With
                '非課税金額
                With .Fld(SpdComm2.gtypSpdCol.HikaZei_Kingaku)
                    Call SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu, 0, False)
                End With
                '行摘要
                With .Fld(SpdComm2.gtypSpdCol.Gyo_Tekiyo)
                    Call SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Dan, .Retu, "", False)
                End With

                'カナ名称
                With .Fld(SpdComm2.gtypSpdCol.KanaMei)
                    Call SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Dan, .Retu, "", False)
                End With

                '車登録番号
                With .Fld(SpdComm2.gtypSpdCol.KURUMA_TOUROKU_NBR)
                    Call SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Dan, .Retu, "", False)
                End With

                'サイズ()
                With .Fld(SpdComm2.gtypSpdCol.HBF_SIZE_DATA)
                    Call SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu, 0, False)
                End With

                'CASTメーカーコード(自社)
                With .Fld(SpdComm2.gtypSpdCol.JISYA_CAST_MAKER_CD)
                    Call SpdComm.SetCellValue_Date(spd1_Main, PI_FirstRow + .Dan, .Retu, "", False)
                End With

                '品目数
                With .Fld(SpdComm2.gtypSpdCol.HIN_SUU)
                    Call SpdComm.SetCellValue_Date(spd1_Main, PI_FirstRow + .Dan, .Retu, "", False)
                End With

                '契約数量
                With .Fld(SpdComm2.gtypSpdCol.KeiyakuSuuryou)
                    Call SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu, Decimal.Zero, False)
                End With

                'CAST品番(自社)
                With .Fld(SpdComm2.gtypSpdCol.JISHA_CAST_HINBAN)
                    Call SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Dan, .Retu, "", False)
                End With

                '伝票摘要１
                With .Fld(SpdComm2.gtypSpdCol.DenTekiyou1)
                    Call SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Dan, .Retu, "", False)
                End With

                '口座区分
                With .Fld(SpdComm2.gtypSpdCol.SiiresakiKouzaKbn)
                    Call SpdComm.SetCellValue_Integer(spd1_Main, PI_FirstRow + .Dan, .Retu, 0, False)
                End With
                '(（本体含む）仕入単価１
                With .Fld(SpdComm2.gtypSpdCol.Siire_Tanka1)
                    Call SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu, Decimal.Zero, False)
                End With


                '(（本体含む）仕入単価２
                With .Fld(SpdComm2.gtypSpdCol.Siire_Tanka2)
                    Call SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu, Decimal.Zero, False)
                End With

                '(（本体含む）仕入単価３
                With .Fld(SpdComm2.gtypSpdCol.Siire_Tanka3)
                    Call SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu, Decimal.Zero, False)
                End With

                '実在庫数（小口単位）
                With .Fld(SpdComm2.gtypSpdCol.JitZaikoSu_Kg)
                    Call SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu, Decimal.Zero, False)
                End With
                '契約価格
                With .Fld(SpdComm2.gtypSpdCol.KeiyakuKakaku)
                    Call SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu, Decimal.Zero, False)
                End With

                '(変更後)商品(黒伝)
                With .Fld(SpdComm2.gtypSpdCol.KURODEN_SYOUHIN_CD)
                    Call SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu, Decimal.Zero, False)
                End With

                '伝票番号(赤伝)
                With .Fld(SpdComm2.gtypSpdCol.AKADEN_DENPYOU_NO)
                    Call SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu, Decimal.Zero, False)
                End With

                '支払処理行
                With .Fld(SpdComm2.gtypSpdCol.SIHARAI_SYORI_GYO)
                    Call SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu, Decimal.Zero, False)
                End With

                '担当者名称
                With .Fld(SpdComm2.gtypSpdCol.TANTOUSYA_NM)
                    Call SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu, Decimal.Zero, False)
                End With

                '参照入力CD
                With .Fld(SpdComm2.gtypSpdCol.SANSYOU_NYURYOKUCD)
                    Call SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Dan, .Retu, "", False)
                End With

                '数量
                With .Fld(SpdComm2.gtypSpdCol.MAISUU1_TANKA)
                    Call SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu, Decimal.Zero, False)
                End With

                '数量
                With .Fld(SpdComm2.gtypSpdCol.MAISUU2_TANKA)
                    Call SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu, 0, False)
                End With

                '数量
                With .Fld(SpdComm2.gtypSpdCol.MAISUU3_TANKA)
                    Call SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu, 0, False)
                End With

                '纎維内GP
                With .Fld(SpdComm2.gtypSpdCol.SENIUCHI_GP)
                    Call SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu, Decimal.Zero, False)
                End With

                '換算数入力区分（品目）
                With .Fld(SpdComm2.gtypSpdCol.HBF_HINMOKUKANZAN_KBN)
                    Call SpdComm.SetCellValue_Integer(spd1_Main, PI_FirstRow + .Dan, .Retu, 0, False)
                End With

                '計上伝票消費税区分
                With .Fld(SpdComm2.gtypSpdCol.KEIZYOU_DENPYOU_SYOUHIZEI_KUBUN)
                    Call SpdComm.SetCellValue_Integer(spd1_Main, PI_FirstRow + .Dan, .Retu, 0, False)
                End With

                '種別
                With .Fld(SpdComm2.gtypSpdCol.Syubetu)
                    Call SpdComm.SetCellValue_Integer(spd1_Main, PI_FirstRow + .Dan, .Retu, 0, False)
                End With

                '個数
                With .Fld(SpdComm2.gtypSpdCol.KO_SU)
                    Call SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Dan, .Retu, "", False)
                End With

                '部門預り残高修正合計金額
                With .Fld(SpdComm2.gtypSpdCol.BUMON_AZUKARIRYOU_ZANDAKA)
                    Call SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu, Decimal.Zero, False)
                End With

                '色
                With .Fld(SpdComm2.gtypSpdCol.HBF_IRO_DATA)
                    Call SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Dan, .Retu, "", False)
                End With

                '受注行番号
                With .Fld(SpdComm2.gtypSpdCol.JYUTYUU_GYO_NO)
                    Call SpdComm.SetCellValue_Integer(spd1_Main, PI_FirstRow + .Dan, .Retu, 0, False)
                End With

                '入力時上代単価売価区分
                With .Fld(SpdComm2.gtypSpdCol.NYUURYOKU_UWA_BAIKA_KBN)
                    Call SpdComm.SetCellValue_Integer(spd1_Main, PI_FirstRow + .Dan, .Retu, 0, False)
                End With

                '行
                With .Fld(SpdComm2.gtypSpdCol.Number_Key)
                    Call SpdComm.SetCellValue_Integer(spd1_Main, PI_FirstRow + .Dan, .Retu, 0, False)
                End With

                '   EDI連携出力時.本体単価
                With .Fld(SpdComm2.gtypSpdCol.Siire_Tanka)
                    Call SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu, 0, False)
                End With

                '上代単価
                With .Fld(SpdComm2.gtypSpdCol.UWATANTOTAL_TANKA)
                    Call SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu, Decimal.Zero, False)
                End With

                '上代金額
                With .Fld(SpdComm2.gtypSpdCol.UWATANTOTAL_KINGAKU)
                    Call SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu, Decimal.Zero, False)
                End With

                ' Cell state is applied only after all values have been written, so it is based on
                ' the cleared contents. It receives the block's first row, the same base used for
                ' every write above.
                SpdSetCellState_OneLine(PI_FirstRow)

                ' With False the totals are left untouched, and the caller must run RefreshTotal
                ' itself. The default True recalculates them at once for this row.
                If PI_RefreshTotal Then
                    Call RefreshTotal(PI_FirstRow)
                End If

            End With

            ' Leaving here still runs the Finally block; because strThisSubName is empty, no
            ' message appears.
            Exit Sub

        Catch ex As Exception
            '例外発生時処理
            Dim ST As StackFrame = New StackTrace().GetFrame(0)
            ' The message is the exception text followed by the type and name taken from frame 0
            ' of a new StackTrace. That frame is this method, not necessarily the frame where the
            ' exception was raised.
            strThisSubName = ex.Message + vbCrLf + vbCrLf + ST.GetMethod().ReflectedType.ToString + vbCrLf + ST.GetMethod().Name
        Finally
            If strThisSubName <> "" Then
                ' The error is shown and then swallowed, with nothing rethrown. The caller carries
                ' on as if the clear had finished, even though the line may be only partly reset.
                MessageBox.Show(strThisSubName, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' 伝票行(データ無し及び伝票クリア)
    ''' </summary>
    ''' <param name="PI_FirstRow">削除する先頭行index</param>
    Private Sub SpdInput_On_JLineNo_Clear_SetOya(ByVal PI_FirstRow As Integer, Optional ByVal PI_RefreshTotal As Boolean = True)

        Dim strThisSubName As String = ""

        ' data holds each scanned block's Syubetu, and Siire_Delete holds the Number_Key of the
        ' line being cleared.
        Dim data As Integer
        Dim Siire_Delete As Integer
        Dim DanSuu, i As Integer

        Try

            With m_SpdInfo
                '行
                With .Fld(SpdComm2.gtypSpdCol.Number_Key)

                    ' The key must be read before the clear below, because
                    ' SpdInput_On_JLineNo_Clear sets Number_Key to 0. Reading it afterwards would
                    ' give 0 and match every Syubetu 2 block whose key is 0.
                    Siire_Delete = SpdComm.GetCellValue_Integer(spd1_Main, PI_FirstRow + .Dan, .Retu)

                End With

                ' The parent line is cleared with True, so totals are refreshed here whatever
                ' PI_RefreshTotal says. The parameter controls only the second refresh at the end.
                Call SpdInput_On_JLineNo_Clear(PI_FirstRow, True)

                ' DanSuu starts at 0, so this line makes it equal to .DanSuu, the number of grid
                ' rows per line block. That value becomes the loop's lower bound.
                DanSuu += .DanSuu

                ' The loop walks block start rows from the last block down to the second, one
                ' block per step; the block at row 0 is never examined. For example, with .DanSuu
                ' 2 and RowCount 10, i takes 8, 6, 4 and 2. VB evaluates the bounds once, and
                ' going bottom-up keeps the indices still to be visited valid after a lower block
                ' is removed.
                For i = spd1_Main.RowCount - .DanSuu To DanSuu Step .DanSuu * -1

                    ' Siire is declared inside the loop, so it starts at 0 for every block.
                    Dim Siire As Integer = 0

                    '種別
                    With .Fld(SpdComm2.gtypSpdCol.Syubetu)
                        data = SpdComm.GetCellValue_Integer(spd1_Main, i + .Dan, .Retu)
                    End With

                    With .Fld(SpdComm2.gtypSpdCol.Number_Key)
                        Siire = SpdComm.GetCellValue_Integer(spd1_Main, i + .Dan, .Retu)
                    End With

                    ' A block is removed only when its Syubetu is 2 and its Number_Key equals the
                    ' saved key. The cleared parent is kept even if the loop reaches it, because
                    ' its Syubetu was just reset to 0. For example, a saved key of 5 removes
                    ' Syubetu 2 blocks with key 5 and keeps those with key 6.
                    If data = 2 AndAlso Siire_Delete = Siire Then
                        Call SpdRemoveRow(i)
                        ' Renumbering runs after every single removal, not once after the loop
                        ' ends.
                        Call SpdReNumber()
                    End If

                Next

                ' The parent's cell state is applied again after the removals;
                ' SpdInput_On_JLineNo_Clear already applied it once before the rows changed.
                Call SpdSetCellState_OneLine(PI_FirstRow)

                If PI_RefreshTotal Then
                    ' This second refresh is the one PI_RefreshTotal controls, and it runs after
                    ' the removed rows are gone.
                    Call RefreshTotal(PI_FirstRow)
                End If

            End With

            Exit Sub

        Catch ex As Exception
            '例外発生時処理
            Dim ST As StackFrame = New StackTrace().GetFrame(0)
            ' The message is built the same way as in SpdInput_On_JLineNo_Clear. Frame 0 names
            ' this method even when the exception came from the nested clear, because that routine
            ' catches its own exceptions.
            strThisSubName = ex.Message + vbCrLf + vbCrLf + ST.GetMethod().ReflectedType.ToString + vbCrLf + ST.GetMethod().Name
        Finally
            If strThisSubName <> "" Then
                ' As above, the error is only displayed. Rows already removed stay removed, and
                ' the caller is not told that the routine failed.
                MessageBox.Show(strThisSubName, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

#End Region


End Class
