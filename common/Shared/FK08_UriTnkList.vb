' Looks up sales and purchase unit prices for a product, for sale and for rental use, and opens a
' dialog listing every candidate price for the user to pick. The Get functions walk a fixed order
' of price sources, keep the first nonzero price, scale a product master price by the rate when
' asked, and round the result. The Show functions reset the shared m_FK08Info for their layout,
' fill its rows from the product master and the customer, supplier or quantity tables, and choose
' the starting row. They then run FRM_FK08 modally and read the choice back from m_FK08Info.
' Errors return -255 and are reported by a message box in each public function's Finally block.
Option Strict Off
Option Explicit On

Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType

''' <summary>
''' 売上単価基準の共通処理クラス
''' </summary>
Partial Public Module FK08

   ''' <summary>クラス名(エラー発生時のメッセージ用)</summary>
   Private Const C_MODULE_NAME As String = "FK08"

   ''' <summary>単価計算ダイアログのFORMが識別するためのデータ</summary>
   ''' <remarks>単価計算の起動FORMがセットする</remarks>
   Public m_FK08Info As gtypFK08TnkCalcInfo

   ''' <summary>
   ''' 売上単価を取得する
   ''' </summary>
   ''' <param name="PI_UriTnkArg">マスタ引数</param>
   ''' <param name="PI_NounyuCd">[I/ ]納入先コード</param>
   ''' <param name="PI_HinCd">[I/ ]検索するコード(商品コード)</param>
   ''' <param name="PI_UriSur">[I/ ]売上数量</param>
   ''' <param name="PO_UriTnk">[ /O]売上単価</param>
   ''' <param name="PO_SourceTable">[ /O]売上単価データヒットテーブル</param>
   ''' <param name="PI_KakerituYouhi">[I/ ]掛率適用要否</param>
   ''' <returns>0:正常終了、-255:エラー</returns>
   ''' <remarks>PI_UriTnkArg.ZeiTypeはFK08ZeiType.NukiまたはFK08ZeiType.Komiであること</remarks>
   Public Function GetUriTnk_Hanbai(ByVal PI_UriTnkArg As gtypFK08UriTnkArg, _
                                    ByVal PI_NounyuCd As String, _
                                    ByVal PI_HinCd As String, _
                                    ByVal PI_UriSur As Decimal, _
                                    ByRef PO_UriTnk As Decimal, _
                                    ByRef PO_SourceTable As FK08GetUriTnk_SorceTable, _
                                    Optional ByVal PI_KakerituYouhi As genmKakerituYouhi = genmKakerituYouhi.NotNeed) _
                                    As Integer

      Dim i_Ret As Integer
      ' Stays -255 until the last step of the Try block, so every early Return reports an error.
      Dim iRet As Integer = -255 '関数戻り値
      ' Also passed ByRef to the master readers, which clear it and set it only on failure;
      ' Finally shows it whenever it is not empty.
      Dim strErrMsg As String = ""
      Dim i_ReadRet As Integer

      Dim udtMstTnk As New typMstTnk
      Dim udtMstTnk_SurTnk As New typMstTnk
      ' Starts at 100 so that product master scaling leaves prices unchanged unless the rate is
      ' switched on below.
      Dim i_TkaKakeRate As Integer = 100
      Dim bln_UseTkaKakeRate As Boolean = True
      ' Once True, every later source is skipped, so the first source giving a nonzero price wins.
      Dim bln_FoundUriTnk As Boolean = False
      Dim bln_ReadHin As Boolean = False
      Dim decUriTnk As Decimal = Decimal.Zero

      Try

         ' Cleared first, so an early error return leaves zero and None rather than a value from
         ' an earlier call.
         PO_UriTnk = Decimal.Zero
         PO_SourceTable = FK08GetUriTnk_SorceTable.None

         If IsNothing(PI_KakerituYouhi) = True Then
            i_Ret = FK02_Search_Hin(PI_HinCd, False, FK02.FK02Siyokbn.SiyoAll, "", "", "", 0, -1, 0, 0)
            If i_Ret = 0 Then
               If gusrFK02_Hin.KAKERITU_YOUHI = 0 Then
                  '掛率を適用しない
                  bln_UseTkaKakeRate = False
               End If
            End If
            bln_ReadHin = True
         Else
            ' With the default argument NotNeed the rate stays at 100; any other value keeps the
            ' switch on and uses the customer's sale rate.
            If PI_KakerituYouhi = genmKakerituYouhi.NotNeed Then
               '掛率を適用しない
               bln_UseTkaKakeRate = False
            End If
         End If

         '掛率設定
         If bln_UseTkaKakeRate Then
            ' Only the sale rate is used here; GetUriTnk_Rental uses TKA_KAKE_RATE_RENT instead.
            i_TkaKakeRate = PI_UriTnkArg.TKA_KAKE_RATE
         End If

         '①得意先納入先数量別単価情報を探し、単価を得る
         If PI_UriTnkArg.TOKHIN_TANKA_KBN >= genmTokhinTankaKbn.TokNouHin Then

            ' The tier for the delivery address is tried first. It is tried only when a delivery
            ' code is given, so a blank or all-space code goes straight to the tier without an
            ' address.
            If bln_FoundUriTnk = False And Trim(PI_NounyuCd) <> "" Then
               ' Picks the quantity tier whose upper bound covers the absolute sales quantity; the
               ' reader below shows how the tier is chosen.
               i_ReadRet = Read_M56_T_N_HIN_SUR_TNK(PI_UriTnkArg.TOKSK_CD, PI_NounyuCd, PI_HinCd, PI_UriSur, udtMstTnk_SurTnk, strErrMsg)
               If i_ReadRet = 0 Then
                  If PI_UriTnkArg.ZeiType = FK08.FK08ZeiType.Komi Then
                     ' A found row with a zero price counts as no price, and the search continues
                     ' with the next source.
                     If udtMstTnk_SurTnk.TRK_TNK_KOMI <> Decimal.Zero Then
                        decUriTnk = udtMstTnk_SurTnk.TRK_TNK_KOMI
                        PO_SourceTable = FK08GetUriTnk_SorceTable.SurTnk
                        bln_FoundUriTnk = True
                     End If
                  Else
                     If udtMstTnk_SurTnk.TRK_TNK_NUKI <> Decimal.Zero Then
                        decUriTnk = udtMstTnk_SurTnk.TRK_TNK_NUKI
                        PO_SourceTable = FK08GetUriTnk_SorceTable.SurTnk
                        bln_FoundUriTnk = True
                     End If
                  End If
               ElseIf i_ReadRet <> 15 Then
                  ' Result 15 means no row, and the search continues. Any other result returns
                  ' -255, and Finally shows the reader's message.
                  Return iRet
               End If
            End If

            If bln_FoundUriTnk = False Then
               ' Fourteen spaces is the delivery code used for the quantity rows that have no
               ' delivery address, matching the dialog row of that title.
               i_ReadRet = Read_M56_T_N_HIN_SUR_TNK(PI_UriTnkArg.TOKSK_CD, Space(14), PI_HinCd, PI_UriSur, udtMstTnk_SurTnk, strErrMsg)
               If i_ReadRet = 0 Then
                  If PI_UriTnkArg.ZeiType = FK08.FK08ZeiType.Komi Then
                     If udtMstTnk_SurTnk.TRK_TNK_KOMI <> Decimal.Zero Then
                        decUriTnk = udtMstTnk_SurTnk.TRK_TNK_KOMI
                        PO_SourceTable = FK08GetUriTnk_SorceTable.SurTnk
                        bln_FoundUriTnk = True
                     End If
                  Else
                     If udtMstTnk_SurTnk.TRK_TNK_NUKI <> Decimal.Zero Then
                        decUriTnk = udtMstTnk_SurTnk.TRK_TNK_NUKI
                        PO_SourceTable = FK08GetUriTnk_SorceTable.SurTnk
                        bln_FoundUriTnk = True
                     End If
                  End If
               ElseIf i_ReadRet <> 15 Then
                  ' Same rule as for the address tier: no row continues the search, while a read
                  ' failure ends it.
                  Return iRet
               End If
            End If

         End If

         '②得意先商品別単価情報を探し、単価を得る
         If PI_UriTnkArg.TOKHIN_TANKA_KBN >= genmTokhinTankaKbn.TokHin Then
            ' The customer-product price is reached when no quantity tier gave a nonzero price, or
            ' when the division is below the quantity level.
            If bln_FoundUriTnk = False Then
               ' Only the sale pair of this row is used here; its rental pair feeds
               ' GetUriTnk_Rental.
               i_ReadRet = Read_M54_TOKSK_HIN_TNK(PI_UriTnkArg.TOKSK_CD, PI_HinCd, udtMstTnk, strErrMsg)
               If i_ReadRet = 0 Then
                  If PI_UriTnkArg.ZeiType = FK08.FK08ZeiType.Komi Then
                     If udtMstTnk.TRK_TNK_KOMI <> Decimal.Zero Then
                        decUriTnk = udtMstTnk.TRK_TNK_KOMI
                        PO_SourceTable = FK08GetUriTnk_SorceTable.TokHinTnk
                        bln_FoundUriTnk = True
                     End If
                  Else
                     If udtMstTnk.TRK_TNK_NUKI <> Decimal.Zero Then
                        decUriTnk = udtMstTnk.TRK_TNK_NUKI
                        PO_SourceTable = FK08GetUriTnk_SorceTable.TokHinTnk
                        bln_FoundUriTnk = True
                     End If
                  End If
               ElseIf i_ReadRet <> 15 Then
                  Return iRet
               End If
            End If
         End If

         '③商品マスタの売上単価情報(1 to 4、標準売上)をセットする
         If bln_FoundUriTnk = False Then

            ' Reads the product master only if it was not read earlier in this call; the prices
            ' used below come from gusrFK02_Hin.
            If bln_ReadHin = False Then
               i_Ret = FK02_Search_Hin(PI_HinCd, False, FK02.FK02Siyokbn.SiyoAll, "", "", "", 0, -1, 0, 0)
            End If

            If i_Ret = 0 Then
               If PI_UriTnkArg.ZeiType = FK08.FK08ZeiType.Komi Then
                  ' TKA_SYURUI picks which of the five product prices is the customer's base,
                  ' scaled by the rate as a percentage. For example, HURI_TNK_KOMI 1234 at rate 85
                  ' gives 1234 * 85 / 100 = 1048.9 before rounding. A kind outside the five cases
                  ' leaves the price at zero.
                  Select Case PI_UriTnkArg.TKA_SYURUI
                     Case genmTokskTkaSyurui.HyojunUri
                        decUriTnk = gusrFK02_Hin.HURI_TNK_KOMI * i_TkaKakeRate / 100

                     Case genmTokskTkaSyurui.UriTka1
                        decUriTnk = gusrFK02_Hin.URI_TNK1_KOMI * i_TkaKakeRate / 100

                     Case genmTokskTkaSyurui.UriTka2
                        decUriTnk = gusrFK02_Hin.URI_TNK2_KOMI * i_TkaKakeRate / 100

                     Case genmTokskTkaSyurui.UriTka3
                        decUriTnk = gusrFK02_Hin.URI_TNK3_KOMI * i_TkaKakeRate / 100

                     Case genmTokskTkaSyurui.UriTka4
                        decUriTnk = gusrFK02_Hin.URI_TNK4_KOMI * i_TkaKakeRate / 100
                  End Select
               Else
                  ' Any ZeiType other than Komi reads the tax-excluded columns with the same kind
                  ' selection.
                  Select Case PI_UriTnkArg.TKA_SYURUI
                     Case genmTokskTkaSyurui.HyojunUri
                        decUriTnk = gusrFK02_Hin.HURI_TNK_NUKI * i_TkaKakeRate / 100

                     Case genmTokskTkaSyurui.UriTka1
                        decUriTnk = gusrFK02_Hin.URI_TNK1_NUKI * i_TkaKakeRate / 100

                     Case genmTokskTkaSyurui.UriTka2
                        decUriTnk = gusrFK02_Hin.URI_TNK2_NUKI * i_TkaKakeRate / 100

                     Case genmTokskTkaSyurui.UriTka3
                        decUriTnk = gusrFK02_Hin.URI_TNK3_NUKI * i_TkaKakeRate / 100

                     Case genmTokskTkaSyurui.UriTka4
                        decUriTnk = gusrFK02_Hin.URI_TNK4_NUKI * i_TkaKakeRate / 100
                  End Select
               End If
               ' The source is reported as Hin even if the chosen product price is zero, because
               ' the product master is the last source and no further search follows.
               PO_SourceTable = FK08GetUriTnk_SorceTable.Hin
               bln_FoundUriTnk = True

            ElseIf i_Ret = 15 Then
               ' An unknown product code is not an error here: the price is zero, the call returns
               ' 0, and PO_SourceTable stays None.
               decUriTnk = Decimal.Zero
               bln_FoundUriTnk = True

            Else
               ' Any other product master failure returns -255; strErrMsg is still empty here, so
               ' this function shows no message.
               Return iRet

            End If

         End If

         ' Every path, including quantity and customer prices, ends in one rounding by
         ' COM07_RoundDecimal. The rounding uses the digit count gKetaTANKA_SYOSU_DISP and the
         ' caller's KNG_HSU_FL mode.
         decUriTnk = COM07_RoundDecimal(decUriTnk, gKetaTANKA_SYOSU_DISP, PI_UriTnkArg.KNG_HSU_FL, False)

         PO_UriTnk = decUriTnk
         iRet = 0

      Catch ex As Exception
         ' The message joins the exception text, the declaring type and the method name, taken
         ' from the current stack frame; iRet stays -255.
         Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
         strErrMsg = ex.Message & vbCrLf _
                     & vbCrLf _
                     & st.GetMethod.ReflectedType.ToString & vbCrLf _
                     & st.GetMethod.Name

      Finally
         ' Finally shows a message once, whether it came from a master reader or from the catch.
         ' Return statements inside Try also pass through here.
         If strErrMsg <> "" Then
            MessageBox.Show(strErrMsg, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
         End If
      End Try

      Return iRet

   End Function

   ''' <summary>
   ''' 売上単価を取得する
   ''' </summary>
   ''' <param name="PI_UriTnkArg">マスタ引数</param>
   ''' <param name="PI_HinCd">[I/ ]検索するコード(商品コード)</param>
   ''' <param name="PI_KikanTnkLst">[I/ ]期間単価</param>
   ''' <param name="PI_KikanIdx">[I/ ]期間インデックス</param>
   ''' <param name="PO_UriTnk">[ /O]売上単価</param>
   ''' <param name="PI_KakerituYouhi">[I/ ]掛率適用要否</param>
   ''' <returns>0:正常終了、-255:エラー</returns>
   Public Function GetUriTnk_Rental(ByVal PI_UriTnkArg As gtypFK08UriTnkArg, _
                                    ByVal PI_HinCd As String, _
                                    ByRef PI_KikanTnkLst As List(Of CLS_M61_KikanTnk.gtypKikanTnk), _
                                    ByVal PI_KikanIdx As Integer, _
                                    ByRef PO_UriTnk As Decimal, _
                                    Optional ByVal PI_KakerituYouhi As genmKakerituYouhi = genmKakerituYouhi.NotNeed) _
                                    As Integer

      Dim i_Ret As Integer
      ' Stays -255 unless the final step is reached, as in the sale version.
      Dim iRet As Integer = -255 '関数戻り値
      Dim strErrMsg As String = ""

      ' Switched off below when the caller passes the default NotNeed.
      Dim bln_UseTkaKakeRate As Boolean = True
      Dim decTanka As Decimal = Decimal.Zero
      Dim udtMstTnk As New typMstTnk
      Dim i_TkaKakeRate As Integer = 100
      Dim bln_FoundUriTnk As Boolean = False
      Dim bln_ReadHin As Boolean = False

      Try

         ' Only the price is output; the rental lookup reports no source table.
         PO_UriTnk = Decimal.Zero

         If IsNothing(PI_KakerituYouhi) = True Then
            i_Ret = FK02_Search_Hin(PI_HinCd, False, FK02.FK02Siyokbn.SiyoAll, "", "", "", 0, -1, 0, 0)
            If i_Ret = 0 Then
               If gusrFK02_Hin.KAKERITU_YOUHI = 0 Then
                  '掛率を適用しない
                  bln_UseTkaKakeRate = False
               End If
            End If
            bln_ReadHin = True
         Else
            ' The default NotNeed keeps the rate at 100, so product master prices come back
            ' unscaled.
            If PI_KakerituYouhi = genmKakerituYouhi.NotNeed Then
               '掛率を適用しない
               bln_UseTkaKakeRate = False
            End If
         End If

         '掛率設定
         If bln_UseTkaKakeRate Then
            ' Rental prices use the separate rental rate, which can differ from the sale rate.
            i_TkaKakeRate = PI_UriTnkArg.TKA_KAKE_RATE_RENT
         End If


         '②得意先商品別単価情報を探し、単価を得る
         If PI_UriTnkArg.TOKHIN_TANKA_KBN >= genmTokhinTankaKbn.TokHin Then

            ' The rental lookup has no quantity tier step, so the customer-product row is the
            ' first source.
            If bln_FoundUriTnk = False Then
               Dim i_ReadRet As Integer = Read_M54_TOKSK_HIN_TNK(PI_UriTnkArg.TOKSK_CD, PI_HinCd, udtMstTnk, strErrMsg)
               If i_ReadRet = 0 Then
                  If PI_UriTnkArg.ZeiType = FK08.FK08ZeiType.Komi Then
                     ' Only the rental pair is tested. A zero rental price falls through to the
                     ' product master even when the row's sale price is set.
                     If udtMstTnk.TRK_TNK_KOMI_RENT <> Decimal.Zero Then
                        decTanka = udtMstTnk.TRK_TNK_KOMI_RENT
                        bln_FoundUriTnk = True
                     End If
                  Else
                     If udtMstTnk.TRK_TNK_NUKI_RENT <> Decimal.Zero Then
                        decTanka = udtMstTnk.TRK_TNK_NUKI_RENT
                        bln_FoundUriTnk = True
                     End If
                  End If
               ElseIf i_ReadRet <> 15 Then
                  Return iRet
               End If
            End If
         End If

         '③商品マスタの売上単価情報(1 to 4、標準売上)をセットする
         If bln_FoundUriTnk = False Then

            If bln_ReadHin = False Then
               i_Ret = FK02_Search_Hin(PI_HinCd, False, FK02.FK02Siyokbn.SiyoAll, "", "", "", 0, -1, 0, 0)
            End If

            If i_Ret = 0 Then
               If PI_UriTnkArg.ZeiType = FK08.FK08ZeiType.Komi Then
                  ' TKA_SYURUI_RENT chooses among the five rental product prices. For example,
                  ' HURI_TNK_KOMI_RENT 3000 at rental rate 90 gives 2700 before rounding.
                  Select Case PI_UriTnkArg.TKA_SYURUI_RENT
                     Case genmTokskTkaSyurui.HyojunUri
                        decTanka = gusrFK02_Hin.HURI_TNK_KOMI_RENT * i_TkaKakeRate / 100

                     Case genmTokskTkaSyurui.UriTka1
                        decTanka = gusrFK02_Hin.URI_TNK1_KOMI_RENT * i_TkaKakeRate / 100

                     Case genmTokskTkaSyurui.UriTka2
                        decTanka = gusrFK02_Hin.URI_TNK2_KOMI_RENT * i_TkaKakeRate / 100

                     Case genmTokskTkaSyurui.UriTka3
                        decTanka = gusrFK02_Hin.URI_TNK3_KOMI_RENT * i_TkaKakeRate / 100

                     Case genmTokskTkaSyurui.UriTka4
                        decTanka = gusrFK02_Hin.URI_TNK4_KOMI_RENT * i_TkaKakeRate / 100
                  End Select
               Else
                  ' The tax-excluded rental columns follow the same kind selection.
                  Select Case PI_UriTnkArg.TKA_SYURUI_RENT
                     Case genmTokskTkaSyurui.HyojunUri
                        decTanka = gusrFK02_Hin.HURI_TNK_NUKI_RENT * i_TkaKakeRate / 100

                     Case genmTokskTkaSyurui.UriTka1
                        decTanka = gusrFK02_Hin.URI_TNK1_NUKI_RENT * i_TkaKakeRate / 100

                     Case genmTokskTkaSyurui.UriTka2
                        decTanka = gusrFK02_Hin.URI_TNK2_NUKI_RENT * i_TkaKakeRate / 100

                     Case genmTokskTkaSyurui.UriTka3
                        decTanka = gusrFK02_Hin.URI_TNK3_NUKI_RENT * i_TkaKakeRate / 100

                     Case genmTokskTkaSyurui.UriTka4
                        decTanka = gusrFK02_Hin.URI_TNK4_NUKI_RENT * i_TkaKakeRate / 100
                  End Select
               End If
               bln_FoundUriTnk = True

            ElseIf i_Ret = 15 Then
               ' An unknown product gives a base price of zero. The period step below can still
               ' replace it with a fixed period price.
               decTanka = Decimal.Zero
               bln_FoundUriTnk = True

            Else
               ' Other product master failures return -255 without a message from this function.
               Return iRet

            End If

         End If


         '期間指定単価
         If PI_KikanTnkLst IsNot Nothing AndAlso _
            PI_KikanIdx >= 0 AndAlso _
            PI_KikanIdx < PI_KikanTnkLst.Count Then
            ' The period step runs only for an index inside a non-empty list, so KikanIdx -1 or a
            ' missing list leaves the price untouched. A period flagged Tnk replaces the price
            ' with its own fixed price, whatever the sources above found.
            If PI_KikanTnkLst(PI_KikanIdx).KIKAN_TNK_FL = genmKikanTnkFl.Tnk Then
               '-- 単価入力 --
               If PI_UriTnkArg.ZeiType = FK08.FK08ZeiType.Komi Then
                  decTanka = PI_KikanTnkLst(PI_KikanIdx).TNK_KOMI
               Else
                  decTanka = PI_KikanTnkLst(PI_KikanIdx).TNK_NUKI
               End If
               bln_UseTkaKakeRate = True

            Else
               ' Other periods multiply the found price by KAKERIT directly, with no division by
               ' 100 as for the customer rate. For example, 800 with KAKERIT 2 gives 1600, which
               ' is rounded here.
               decTanka *= PI_KikanTnkLst(PI_KikanIdx).KAKERIT
               decTanka = COM07_RoundDecimal(decTanka, gKetaTANKA_SYOSU_DISP, PI_UriTnkArg.KNG_HSU_FL, False)

            End If
         End If


         ' The final rounding covers every path, including the fixed period price and the product
         ' master price.
         decTanka = COM07_RoundDecimal(decTanka, gKetaTANKA_SYOSU_DISP, PI_UriTnkArg.KNG_HSU_FL, False)

         PO_UriTnk = decTanka
         iRet = 0

      Catch ex As Exception
         Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
         strErrMsg = ex.Message & vbCrLf _
                     & vbCrLf _
                     & st.GetMethod.ReflectedType.ToString & vbCrLf _
                     & st.GetMethod.Name

      Finally
         If strErrMsg <> "" Then
            MessageBox.Show(strErrMsg, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
         End If
      End Try

      Return iRet

   End Function

   ''' <summary>
   ''' 売上単価に関する情報を表示する
   ''' </summary>
   ''' <returns>0:単価選択、100:キャンセル、-255:エラー</returns>
   Public Function ShowUriTnkBox_Hanbai(ByRef PI_OwnerForm As Form, _
                                        ByVal PI_UriTnkArg As gtypFK08UriTnkArg, _
                                        ByVal PI_NounyuCd As String, _
                                        ByVal PI_HinCd As String, _
                                        ByVal PI_HinSyuBnr As genmHinSyuBnr, _
                                        ByVal PI_UriSur As Decimal, _
                                        ByRef PO_UriTnk As Decimal) As Integer

      ' Returned as -255 by every early exit; the dialog outcome sets 0 or 100.
      Dim iRet As Integer = -255
      Dim strErrMsg As String = ""
      Dim i_Ret As Integer

      Dim udtMstTnk As New typMstTnk
      Dim udtMstTnk_SurTnk As New typMstTnk
      ' Declared outside Try so that Finally can dispose the form if an exception occurs while it
      ' exists.
      Dim fm_Single As FRM_FK08 = Nothing

      Try
         '========================
         '単価計算FORMの情報をセット
         '========================
         PO_UriTnk = 0

         ' All setup is written into the module-level m_FK08Info, which the dialog form uses. With
         ' on a module field updates it in place, not a copy.
         With m_FK08Info

            ' Must come first: it re-creates Rows and clears any selection left from an earlier
            ' launch.
            .InitializeForUriHanbai()

            ' Copies the caller's tax type, sale rate and rounding mode for the dialog. The rate
            ' is stored here and not applied to the row prices.
            .ZeiType = PI_UriTnkArg.ZeiType
            .TKA_KAKE_RATE = PI_UriTnkArg.TKA_KAKE_RATE
            .KNG_HSU_FL = PI_UriTnkArg.KNG_HSU_FL

            '商品マスタを読み、単価行情報をセットする
            i_Ret = FK02_Search_Hin(PI_HinCd, False, FK02.FK02Siyokbn.SiyoAll, "", "", "", 0, -1, 0, 0)
            ' The product master supplies the five sale prices and the loss price. A product
            ' KAKERITU_YOUHI of 1 marks the master-derived rows as rate-applicable.
            If i_Ret = 0 Then
               If gusrFK02_Hin.KAKERITU_YOUHI = 1 Then
                  '掛率を適用する
                  m_FK08Info.IsUseTkaKakeRate = True
               End If

               If PI_UriTnkArg.ZeiType = FK08.FK08ZeiType.Komi Then
                  With .Rows(rowId_Uri_Hanbai.URI_TNK1)
                     ' Each master row gets the unscaled product price, rounded once, with the
                     ' rate flag copied and CanSelect set so the user may pick it.
                     .TrkTnk.Kin = gusrFK02_Hin.URI_TNK1_KOMI
                     .TrkTnk.Kin = COM07_RoundDecimal(.TrkTnk.Kin, gKetaTANKA_SYOSU_DISP, PI_UriTnkArg.KNG_HSU_FL, False)

                     .TrkTnk.IsUseTkaKakeRate = m_FK08Info.IsUseTkaKakeRate
                     .TrkTnk.CanSelect = True
                  End With

                  With .Rows(rowId_Uri_Hanbai.URI_TNK2)
                     .TrkTnk.Kin = gusrFK02_Hin.URI_TNK2_KOMI
                     .TrkTnk.Kin = COM07_RoundDecimal(.TrkTnk.Kin, gKetaTANKA_SYOSU_DISP, PI_UriTnkArg.KNG_HSU_FL, False)

                     .TrkTnk.IsUseTkaKakeRate = m_FK08Info.IsUseTkaKakeRate
                     .TrkTnk.CanSelect = True
                  End With

                  With .Rows(rowId_Uri_Hanbai.URI_TNK3)
                     .TrkTnk.Kin = gusrFK02_Hin.URI_TNK3_KOMI
                     .TrkTnk.Kin = COM07_RoundDecimal(.TrkTnk.Kin, gKetaTANKA_SYOSU_DISP, PI_UriTnkArg.KNG_HSU_FL, False)

                     .TrkTnk.IsUseTkaKakeRate = m_FK08Info.IsUseTkaKakeRate
                     .TrkTnk.CanSelect = True
                  End With

                  With .Rows(rowId_Uri_Hanbai.URI_TNK4)
                     .TrkTnk.Kin = gusrFK02_Hin.URI_TNK4_KOMI
                     .TrkTnk.Kin = COM07_RoundDecimal(.TrkTnk.Kin, gKetaTANKA_SYOSU_DISP, PI_UriTnkArg.KNG_HSU_FL, False)

                     .TrkTnk.IsUseTkaKakeRate = m_FK08Info.IsUseTkaKakeRate
                     .TrkTnk.CanSelect = True
                  End With

                  With .Rows(rowId_Uri_Hanbai.HURI_TNK)
                     .TrkTnk.Kin = gusrFK02_Hin.HURI_TNK_KOMI
                     .TrkTnk.Kin = COM07_RoundDecimal(.TrkTnk.Kin, gKetaTANKA_SYOSU_DISP, PI_UriTnkArg.KNG_HSU_FL, False)

                     .TrkTnk.IsUseTkaKakeRate = m_FK08Info.IsUseTkaKakeRate
                     .TrkTnk.CanSelect = True
                  End With

                  ' The starting row is the price kind the customer normally uses. Later steps may
                  ' move it, and a kind outside the five cases leaves row 0.
                  Select Case PI_UriTnkArg.TKA_SYURUI
                     Case genmTokskTkaSyurui.HyojunUri
                        .InitRowIdx = rowId_Uri_Hanbai.HURI_TNK
                        .InitColIdx = FK08ColIdx.TrkTnk

                     Case genmTokskTkaSyurui.UriTka1
                        .InitRowIdx = rowId_Uri_Hanbai.URI_TNK1
                        .InitColIdx = FK08ColIdx.TrkTnk

                     Case genmTokskTkaSyurui.UriTka2
                        .InitRowIdx = rowId_Uri_Hanbai.URI_TNK2
                        .InitColIdx = FK08ColIdx.TrkTnk

                     Case genmTokskTkaSyurui.UriTka3
                        .InitRowIdx = rowId_Uri_Hanbai.URI_TNK3
                        .InitColIdx = FK08ColIdx.TrkTnk

                     Case genmTokskTkaSyurui.UriTka4
                        .InitRowIdx = rowId_Uri_Hanbai.URI_TNK4
                        .InitColIdx = FK08ColIdx.TrkTnk
                  End Select

               Else
                  ' Any ZeiType other than Komi fills the same five rows from the tax-excluded
                  ' columns.
                  With .Rows(rowId_Uri_Hanbai.URI_TNK1)
                     .TrkTnk.Kin = gusrFK02_Hin.URI_TNK1_NUKI
                     .TrkTnk.Kin = COM07_RoundDecimal(.TrkTnk.Kin, gKetaTANKA_SYOSU_DISP, PI_UriTnkArg.KNG_HSU_FL, False)

                     .TrkTnk.IsUseTkaKakeRate = m_FK08Info.IsUseTkaKakeRate
                     .TrkTnk.CanSelect = True
                  End With

                  With .Rows(rowId_Uri_Hanbai.URI_TNK2)
                     .TrkTnk.Kin = gusrFK02_Hin.URI_TNK2_NUKI
                     .TrkTnk.Kin = COM07_RoundDecimal(.TrkTnk.Kin, gKetaTANKA_SYOSU_DISP, PI_UriTnkArg.KNG_HSU_FL, False)

                     .TrkTnk.IsUseTkaKakeRate = m_FK08Info.IsUseTkaKakeRate
                     .TrkTnk.CanSelect = True
                  End With

                  With .Rows(rowId_Uri_Hanbai.URI_TNK3)
                     .TrkTnk.Kin = gusrFK02_Hin.URI_TNK3_NUKI
                     .TrkTnk.Kin = COM07_RoundDecimal(.TrkTnk.Kin, gKetaTANKA_SYOSU_DISP, PI_UriTnkArg.KNG_HSU_FL, False)

                     .TrkTnk.IsUseTkaKakeRate = m_FK08Info.IsUseTkaKakeRate
                     .TrkTnk.CanSelect = True
                  End With

                  With .Rows(rowId_Uri_Hanbai.URI_TNK4)
                     .TrkTnk.Kin = gusrFK02_Hin.URI_TNK4_NUKI
                     .TrkTnk.Kin = COM07_RoundDecimal(.TrkTnk.Kin, gKetaTANKA_SYOSU_DISP, PI_UriTnkArg.KNG_HSU_FL, False)

                     .TrkTnk.IsUseTkaKakeRate = m_FK08Info.IsUseTkaKakeRate
                     .TrkTnk.CanSelect = True
                  End With

                  With .Rows(rowId_Uri_Hanbai.HURI_TNK)
                     .TrkTnk.Kin = gusrFK02_Hin.HURI_TNK_NUKI
                     .TrkTnk.Kin = COM07_RoundDecimal(.TrkTnk.Kin, gKetaTANKA_SYOSU_DISP, PI_UriTnkArg.KNG_HSU_FL, False)

                     .TrkTnk.IsUseTkaKakeRate = m_FK08Info.IsUseTkaKakeRate
                     .TrkTnk.CanSelect = True
                  End With

                  ' Same starting-row rule as the tax-included branch.
                  Select Case PI_UriTnkArg.TKA_SYURUI
                     Case genmTokskTkaSyurui.HyojunUri
                        .InitRowIdx = rowId_Uri_Hanbai.HURI_TNK
                        .InitColIdx = FK08ColIdx.TrkTnk

                     Case genmTokskTkaSyurui.UriTka1
                        .InitRowIdx = rowId_Uri_Hanbai.URI_TNK1
                        .InitColIdx = FK08ColIdx.TrkTnk

                     Case genmTokskTkaSyurui.UriTka2
                        .InitRowIdx = rowId_Uri_Hanbai.URI_TNK2
                        .InitColIdx = FK08ColIdx.TrkTnk

                     Case genmTokskTkaSyurui.UriTka3
                        .InitRowIdx = rowId_Uri_Hanbai.URI_TNK3
                        .InitColIdx = FK08ColIdx.TrkTnk

                     Case genmTokskTkaSyurui.UriTka4
                        .InitRowIdx = rowId_Uri_Hanbai.URI_TNK4
                        .InitColIdx = FK08ColIdx.TrkTnk
                  End Select

               End If

            ElseIf i_Ret = 15 Then
               ' An unknown product stops the launch. Finally shows this message and the caller
               ' gets -255.
               strErrMsg = "商品マスタに存在しない商品コードのため、" & vbCrLf & _
                           "単価計算ダイアログを表示できません。"
               Return iRet

            Else
               ' Other product master failures return -255 with no message from this function.
               Return iRet

            End If

            ' The customer-product row is shown and selectable whenever a row exists, even with a
            ' zero price. Only a nonzero price moves the starting row to it, overriding the price
            ' kind chosen above.
            If PI_UriTnkArg.TOKHIN_TANKA_KBN >= genmTokhinTankaKbn.TokHin Then
               i_Ret = Read_M54_TOKSK_HIN_TNK(PI_UriTnkArg.TOKSK_CD, PI_HinCd, udtMstTnk, strErrMsg)
               If i_Ret = 0 Then
                  If PI_UriTnkArg.ZeiType = FK08.FK08ZeiType.Komi Then
                     With .Rows(rowId_Uri_Hanbai.T_H_TNK)
                        .IsVisible = True
                        .TrkTnk.Kin = udtMstTnk.TRK_TNK_KOMI
                        .TrkTnk.Kin = COM07_RoundDecimal(.TrkTnk.Kin, gKetaTANKA_SYOSU_DISP, PI_UriTnkArg.KNG_HSU_FL, False)

                        .TrkTnk.CanSelect = True

                        If udtMstTnk.TRK_TNK_KOMI <> Decimal.Zero Then
                           m_FK08Info.InitRowIdx = rowId_Uri_Hanbai.T_H_TNK
                           m_FK08Info.InitColIdx = FK08ColIdx.TrkTnk
                        End If
                     End With

                  Else
                     With .Rows(rowId_Uri_Hanbai.T_H_TNK)
                        .IsVisible = True
                        .TrkTnk.Kin = udtMstTnk.TRK_TNK_NUKI
                        .TrkTnk.Kin = COM07_RoundDecimal(.TrkTnk.Kin, gKetaTANKA_SYOSU_DISP, PI_UriTnkArg.KNG_HSU_FL, False)

                        .TrkTnk.CanSelect = True

                        If udtMstTnk.TRK_TNK_NUKI <> Decimal.Zero Then
                           m_FK08Info.InitRowIdx = rowId_Uri_Hanbai.T_H_TNK
                           m_FK08Info.InitColIdx = FK08ColIdx.TrkTnk
                        End If
                     End With

                  End If

               ElseIf i_Ret = 15 Then
                  'データなし

               Else
                  ' A read failure returns -255, and Finally shows the reader's message.
                  Return iRet

               End If

            End If

            ' The quantity rows are read after the customer-product row. A nonzero quantity price
            ' therefore takes the starting row from it.
            If PI_UriTnkArg.TOKHIN_TANKA_KBN >= genmTokhinTankaKbn.TokNouHin Then
               '得意先納入先数量別単価を取得する(納入先無)
               i_Ret = Read_M56_T_N_HIN_SUR_TNK(PI_UriTnkArg.TOKSK_CD, Space(14), PI_HinCd, PI_UriSur, udtMstTnk_SurTnk, strErrMsg)
               ' Uses the same tier choice as GetUriTnk_Hanbai, driven by PI_UriSur, and reads the
               ' tier without a delivery address.
               If i_Ret = 0 Then
                  If PI_UriTnkArg.ZeiType = FK08.FK08ZeiType.Komi Then
                     With .Rows(rowId_Uri_Hanbai.T_H_SUR_TNK)
                        .IsVisible = True
                        .TrkTnk.Kin = udtMstTnk_SurTnk.TRK_TNK_KOMI
                        .TrkTnk.Kin = COM07_RoundDecimal(.TrkTnk.Kin, gKetaTANKA_SYOSU_DISP, PI_UriTnkArg.KNG_HSU_FL, False)

                        .TrkTnk.CanSelect = True

                        ' A zero tier price leaves the row visible but does not move the starting
                        ' row.
                        If udtMstTnk_SurTnk.TRK_TNK_KOMI <> Decimal.Zero Then
                           m_FK08Info.InitRowIdx = rowId_Uri_Hanbai.T_H_SUR_TNK
                           m_FK08Info.InitColIdx = FK08ColIdx.TrkTnk
                        End If
                     End With
                  Else
                     With .Rows(rowId_Uri_Hanbai.T_H_SUR_TNK)
                        .IsVisible = True
                        .TrkTnk.Kin = udtMstTnk_SurTnk.TRK_TNK_NUKI
                        .TrkTnk.Kin = COM07_RoundDecimal(.TrkTnk.Kin, gKetaTANKA_SYOSU_DISP, PI_UriTnkArg.KNG_HSU_FL, False)

                        .TrkTnk.CanSelect = True

                        If udtMstTnk_SurTnk.TRK_TNK_NUKI <> Decimal.Zero Then
                           m_FK08Info.InitRowIdx = rowId_Uri_Hanbai.T_H_SUR_TNK
                           m_FK08Info.InitColIdx = FK08ColIdx.TrkTnk
                        End If
                     End With

                  End If

               ElseIf i_Ret = 15 Then
                  'データなし

               Else
                  ' No row is tolerated; any other failure ends the launch with the reader's
                  ' message.
                  Return iRet
               End If

               '得意先納入先数量別単価を取得する(納入先有)
               If Trim(PI_NounyuCd) <> "" Then
                  ' Read last, so a nonzero tier for the delivery address wins the starting row
                  ' over the tier without one. The reader resets udtMstTnk_SurTnk before reuse.
                  i_Ret = Read_M56_T_N_HIN_SUR_TNK(PI_UriTnkArg.TOKSK_CD, PI_NounyuCd, PI_HinCd, PI_UriSur, udtMstTnk_SurTnk, strErrMsg)
                  If i_Ret = 0 Then
                     If PI_UriTnkArg.ZeiType = FK08.FK08ZeiType.Komi Then
                        With .Rows(rowId_Uri_Hanbai.T_N_H_SUR_TNK)
                           .IsVisible = True
                           .TrkTnk.Kin = udtMstTnk_SurTnk.TRK_TNK_KOMI
                           .TrkTnk.Kin = COM07_RoundDecimal(.TrkTnk.Kin, gKetaTANKA_SYOSU_DISP, PI_UriTnkArg.KNG_HSU_FL, False)

                           .TrkTnk.CanSelect = True

                           If udtMstTnk_SurTnk.TRK_TNK_KOMI <> Decimal.Zero Then
                              m_FK08Info.InitRowIdx = rowId_Uri_Hanbai.T_N_H_SUR_TNK
                              m_FK08Info.InitColIdx = FK08ColIdx.TrkTnk
                           End If
                        End With
                     Else
                        With .Rows(rowId_Uri_Hanbai.T_N_H_SUR_TNK)
                           .IsVisible = True
                           .TrkTnk.Kin = udtMstTnk_SurTnk.TRK_TNK_NUKI
                           .TrkTnk.Kin = COM07_RoundDecimal(.TrkTnk.Kin, gKetaTANKA_SYOSU_DISP, PI_UriTnkArg.KNG_HSU_FL, False)

                           .TrkTnk.CanSelect = True

                           If udtMstTnk_SurTnk.TRK_TNK_NUKI <> Decimal.Zero Then
                              m_FK08Info.InitRowIdx = rowId_Uri_Hanbai.T_N_H_SUR_TNK
                              m_FK08Info.InitColIdx = FK08ColIdx.TrkTnk
                           End If
                        End With

                     End If

                  ElseIf i_Ret = 15 Then
                     'データなし

                  Else
                     ' A failure here also ends the launch before the dialog opens.
                     Return iRet
                  End If
               End If

            End If

            ' The loss row is always filled from the product master and is selectable even at
            ' zero.
            With .Rows(rowId_Uri_Hanbai.MESSON_TNK)
               If PI_UriTnkArg.ZeiType = FK08.FK08ZeiType.Komi Then
                  .TrkTnk.Kin = gusrFK02_Hin.MESSON_TNK_KOMI
               Else
                  .TrkTnk.Kin = gusrFK02_Hin.MESSON_TNK_NUKI
               End If
               .TrkTnk.Kin = COM07_RoundDecimal(.TrkTnk.Kin, gKetaTANKA_SYOSU_DISP, PI_UriTnkArg.KNG_HSU_FL, False)

               .TrkTnk.CanSelect = True
            End With

            ' Only a product of class Messon starts on the loss row, and this overrides every
            ' earlier choice. For example, kind UriTka2 with a customer-product price of 500 and
            ' no quantity tiers starts on T_H_TNK (5), while a Messon product starts on MESSON_TNK
            ' (8).
            If PI_HinSyuBnr = genmHinSyuBnr.Messon Then
               .InitRowIdx = rowId_Uri_Hanbai.MESSON_TNK
               .InitColIdx = FK08ColIdx.TrkTnk
            End If

         End With

         '========================
         '単価計算ダイアログを表示
         '========================
         fm_Single = New FRM_FK08()

         ' If the new form has DialogResult set to Abort before it is shown, the launch returns
         ' -255 without displaying it, and Finally disposes it.
         If fm_Single.DialogResult = Windows.Forms.DialogResult.Abort Then
            Return iRet
         End If

         ' Blocks until the dialog closes; the outcome is then read back from m_FK08Info.
         fm_Single.ShowDialog(PI_OwnerForm)
         ' Disposed and cleared here, so Finally does not dispose it a second time.
         fm_Single.Dispose()
         fm_Single = Nothing

         ' InitializeForUriHanbai reset IsSelected to False, so only a pick made during the dialog
         ' returns 0. A cancel returns 100 and leaves PO_UriTnk at 0.
         If m_FK08Info.IsSelected Then
            iRet = 0
            PO_UriTnk = m_FK08Info.SelectedTnk
         Else
            iRet = 100
         End If
         Return iRet

      Catch ex As Exception
         Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
         strErrMsg = ex.Message & vbCrLf _
                     & vbCrLf _
                     & st.GetMethod.ReflectedType.ToString & vbCrLf _
                     & st.GetMethod.Name

      Finally
         ' Disposes the form when an exception left it undisposed. Disposal errors are ignored so
         ' the message below is still shown.
         If fm_Single IsNot Nothing Then
            Try
               fm_Single.Dispose()
               fm_Single = Nothing
            Catch ex As Exception
            End Try
         End If

         If strErrMsg <> "" Then
            MessageBox.Show(strErrMsg, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
         End If
      End Try

      Return iRet

   End Function


   ''' <summary>
   ''' 売上単価に関する情報を表示する
   ''' </summary>
   ''' <returns>0:単価選択、100:キャンセル、-255:エラー</returns>
   Public Function ShowUriTnkBox_Rental(ByRef PI_OwnerForm As Form, _
                                        ByVal PI_UriTnkArg As gtypFK08UriTnkArg, _
                                        ByVal PI_HinCd As String, _
                                        ByRef PI_KikanTnkLst As List(Of CLS_M61_KikanTnk.gtypKikanTnk), _
                                        ByVal PI_KikanIdx As Integer, _
                                        ByRef PO_KikanNm As String, _
                                        ByRef PO_UriTnk As Decimal) As Integer

      ' Early exits return -255; the dialog outcome sets 0 or 100.
      Dim iRet As Integer = -255
      Dim strErrMsg As String = ""
      Dim i_Ret As Integer

      Dim fm_Single As FRM_FK08 = Nothing
      Dim udtMstTnk As New typMstTnk

      Try
         '========================
         '単価計算FORMの情報をセット
         '========================
         PO_UriTnk = 0

         With m_FK08Info

            ' Six-entry rental layout; there are no quantity or loss rows to fill.
            .InitializeForUriRental()

            .ZeiType = PI_UriTnkArg.ZeiType
            ' Hands the caller's period list and index to the dialog; the list object itself is
            ' shared, so the dialog sees the caller's entries.
            .KikanTnkLst = PI_KikanTnkLst
            .KikanIdx = PI_KikanIdx
            ' The rental launcher uses the rental rate and, below, the rental price kind.
            .TKA_KAKE_RATE = PI_UriTnkArg.TKA_KAKE_RATE_RENT
            .KNG_HSU_FL = PI_UriTnkArg.KNG_HSU_FL

            '商品マスタを読み、単価行情報をセットする
            i_Ret = FK02_Search_Hin(PI_HinCd, False, FK02.FK02Siyokbn.SiyoAll, "", "", "", 0, -1, 0, 0)
            ' Fills the five standard rows from the rental columns of the product master;
            ' KAKERITU_YOUHI of 1 marks them as rate-applicable.
            If i_Ret = 0 Then
               If gusrFK02_Hin.KAKERITU_YOUHI = 1 Then
                  '掛率を適用する
                  m_FK08Info.IsUseTkaKakeRate = True
               End If

               If PI_UriTnkArg.ZeiType = FK08.FK08ZeiType.Komi Then
                  With .Rows(rowId_Uri_Rental.URI_TNK1)
                     ' Unscaled rental price, rounded once and made selectable.
                     .TrkTnk.Kin = gusrFK02_Hin.URI_TNK1_KOMI_RENT
                     .TrkTnk.Kin = COM07_RoundDecimal(.TrkTnk.Kin, gKetaTANKA_SYOSU_DISP, PI_UriTnkArg.KNG_HSU_FL, False)

                     .TrkTnk.IsUseTkaKakeRate = m_FK08Info.IsUseTkaKakeRate
                     .TrkTnk.CanSelect = True
                  End With

                  With .Rows(rowId_Uri_Rental.URI_TNK2)
                     .TrkTnk.Kin = gusrFK02_Hin.URI_TNK2_KOMI_RENT
                     .TrkTnk.Kin = COM07_RoundDecimal(.TrkTnk.Kin, gKetaTANKA_SYOSU_DISP, PI_UriTnkArg.KNG_HSU_FL, False)

                     .TrkTnk.IsUseTkaKakeRate = m_FK08Info.IsUseTkaKakeRate
                     .TrkTnk.CanSelect = True
                  End With

                  With .Rows(rowId_Uri_Rental.URI_TNK3)
                     .TrkTnk.Kin = gusrFK02_Hin.URI_TNK3_KOMI_RENT
                     .TrkTnk.Kin = COM07_RoundDecimal(.TrkTnk.Kin, gKetaTANKA_SYOSU_DISP, PI_UriTnkArg.KNG_HSU_FL, False)

                     .TrkTnk.IsUseTkaKakeRate = m_FK08Info.IsUseTkaKakeRate
                     .TrkTnk.CanSelect = True
                  End With

                  With .Rows(rowId_Uri_Rental.URI_TNK4)
                     .TrkTnk.Kin = gusrFK02_Hin.URI_TNK4_KOMI_RENT
                     .TrkTnk.Kin = COM07_RoundDecimal(.TrkTnk.Kin, gKetaTANKA_SYOSU_DISP, PI_UriTnkArg.KNG_HSU_FL, False)

                     .TrkTnk.IsUseTkaKakeRate = m_FK08Info.IsUseTkaKakeRate
                     .TrkTnk.CanSelect = True
                  End With

                  With .Rows(rowId_Uri_Rental.HURI_TNK)
                     .TrkTnk.Kin = gusrFK02_Hin.HURI_TNK_KOMI_RENT
                     .TrkTnk.Kin = COM07_RoundDecimal(.TrkTnk.Kin, gKetaTANKA_SYOSU_DISP, PI_UriTnkArg.KNG_HSU_FL, False)

                     .TrkTnk.IsUseTkaKakeRate = m_FK08Info.IsUseTkaKakeRate
                     .TrkTnk.CanSelect = True
                  End With

                  ' The starting row follows TKA_SYURUI_RENT; a kind outside the five cases leaves
                  ' row 0.
                  Select Case PI_UriTnkArg.TKA_SYURUI_RENT
                     Case genmTokskTkaSyurui.HyojunUri
                        .InitRowIdx = rowId_Uri_Rental.HURI_TNK
                        .InitColIdx = FK08ColIdx.TrkTnk

                     Case genmTokskTkaSyurui.UriTka1
                        .InitRowIdx = rowId_Uri_Rental.URI_TNK1
                        .InitColIdx = FK08ColIdx.TrkTnk

                     Case genmTokskTkaSyurui.UriTka2
                        .InitRowIdx = rowId_Uri_Rental.URI_TNK2
                        .InitColIdx = FK08ColIdx.TrkTnk

                     Case genmTokskTkaSyurui.UriTka3
                        .InitRowIdx = rowId_Uri_Rental.URI_TNK3
                        .InitColIdx = FK08ColIdx.TrkTnk

                     Case genmTokskTkaSyurui.UriTka4
                        .InitRowIdx = rowId_Uri_Rental.URI_TNK4
                        .InitColIdx = FK08ColIdx.TrkTnk
                  End Select

               Else
                  ' Any ZeiType other than Komi reads the tax-excluded rental columns.
                  With .Rows(rowId_Uri_Rental.URI_TNK1)
                     .TrkTnk.Kin = gusrFK02_Hin.URI_TNK1_NUKI_RENT
                     .TrkTnk.Kin = COM07_RoundDecimal(.TrkTnk.Kin, gKetaTANKA_SYOSU_DISP, PI_UriTnkArg.KNG_HSU_FL, False)

                     .TrkTnk.IsUseTkaKakeRate = m_FK08Info.IsUseTkaKakeRate
                     .TrkTnk.CanSelect = True
                  End With

                  With .Rows(rowId_Uri_Rental.URI_TNK2)
                     .TrkTnk.Kin = gusrFK02_Hin.URI_TNK2_NUKI_RENT
                     .TrkTnk.Kin = COM07_RoundDecimal(.TrkTnk.Kin, gKetaTANKA_SYOSU_DISP, PI_UriTnkArg.KNG_HSU_FL, False)

                     .TrkTnk.IsUseTkaKakeRate = m_FK08Info.IsUseTkaKakeRate
                     .TrkTnk.CanSelect = True
                  End With

                  With .Rows(rowId_Uri_Rental.URI_TNK3)
                     .TrkTnk.Kin = gusrFK02_Hin.URI_TNK3_NUKI_RENT
                     .TrkTnk.Kin = COM07_RoundDecimal(.TrkTnk.Kin, gKetaTANKA_SYOSU_DISP, PI_UriTnkArg.KNG_HSU_FL, False)

                     .TrkTnk.IsUseTkaKakeRate = m_FK08Info.IsUseTkaKakeRate
                     .TrkTnk.CanSelect = True
                  End With

                  With .Rows(rowId_Uri_Rental.URI_TNK4)
                     .TrkTnk.Kin = gusrFK02_Hin.URI_TNK4_NUKI_RENT
                     .TrkTnk.Kin = COM07_RoundDecimal(.TrkTnk.Kin, gKetaTANKA_SYOSU_DISP, PI_UriTnkArg.KNG_HSU_FL, False)

                     .TrkTnk.IsUseTkaKakeRate = m_FK08Info.IsUseTkaKakeRate
                     .TrkTnk.CanSelect = True
                  End With

                  With .Rows(rowId_Uri_Rental.HURI_TNK)
                     .TrkTnk.Kin = gusrFK02_Hin.HURI_TNK_NUKI_RENT
                     .TrkTnk.Kin = COM07_RoundDecimal(.TrkTnk.Kin, gKetaTANKA_SYOSU_DISP, PI_UriTnkArg.KNG_HSU_FL, False)

                     .TrkTnk.IsUseTkaKakeRate = m_FK08Info.IsUseTkaKakeRate
                     .TrkTnk.CanSelect = True
                  End With

                  Select Case PI_UriTnkArg.TKA_SYURUI_RENT
                     Case genmTokskTkaSyurui.HyojunUri
                        .InitRowIdx = rowId_Uri_Rental.HURI_TNK
                        .InitColIdx = FK08ColIdx.TrkTnk

                     Case genmTokskTkaSyurui.UriTka1
                        .InitRowIdx = rowId_Uri_Rental.URI_TNK1
                        .InitColIdx = FK08ColIdx.TrkTnk

                     Case genmTokskTkaSyurui.UriTka2
                        .InitRowIdx = rowId_Uri_Rental.URI_TNK2
                        .InitColIdx = FK08ColIdx.TrkTnk

                     Case genmTokskTkaSyurui.UriTka3
                        .InitRowIdx = rowId_Uri_Rental.URI_TNK3
                        .InitColIdx = FK08ColIdx.TrkTnk

                     Case genmTokskTkaSyurui.UriTka4
                        .InitRowIdx = rowId_Uri_Rental.URI_TNK4
                        .InitColIdx = FK08ColIdx.TrkTnk
                  End Select
               End If

            ElseIf i_Ret = 15 Then
               ' An unknown product stops the launch with this message and -255.
               strErrMsg = "商品マスタに存在しない商品コードのため、" & vbCrLf & _
                           "単価計算ダイアログを表示できません。"
               Return iRet

            Else
               ' Other product master failures return -255 silently.
               Return iRet

            End If

            ' Only the rental pair of the customer-product row is shown. A nonzero value moves the
            ' starting row to it.
            If PI_UriTnkArg.TOKHIN_TANKA_KBN >= genmTokhinTankaKbn.TokHin Then
               i_Ret = Read_M54_TOKSK_HIN_TNK(PI_UriTnkArg.TOKSK_CD, PI_HinCd, udtMstTnk, strErrMsg)
               If i_Ret = 0 Then
                  If PI_UriTnkArg.ZeiType = FK08.FK08ZeiType.Komi Then
                     With .Rows(rowId_Uri_Rental.T_H_TNK)
                        .IsVisible = True
                        .TrkTnk.Kin = udtMstTnk.TRK_TNK_KOMI_RENT
                        .TrkTnk.Kin = COM07_RoundDecimal(.TrkTnk.Kin, gKetaTANKA_SYOSU_DISP, PI_UriTnkArg.KNG_HSU_FL, False)

                        .TrkTnk.CanSelect = True

                        If udtMstTnk.TRK_TNK_KOMI_RENT <> Decimal.Zero Then
                           m_FK08Info.InitRowIdx = rowId_Uri_Rental.T_H_TNK
                           m_FK08Info.InitColIdx = FK08ColIdx.TrkTnk
                        End If
                     End With

                  Else
                     With .Rows(rowId_Uri_Rental.T_H_TNK)
                        .IsVisible = True
                        .TrkTnk.Kin = udtMstTnk.TRK_TNK_NUKI_RENT
                        .TrkTnk.Kin = COM07_RoundDecimal(.TrkTnk.Kin, gKetaTANKA_SYOSU_DISP, PI_UriTnkArg.KNG_HSU_FL, False)

                        .TrkTnk.CanSelect = True

                        If udtMstTnk.TRK_TNK_NUKI_RENT <> Decimal.Zero Then
                           m_FK08Info.InitRowIdx = rowId_Uri_Rental.T_H_TNK
                           m_FK08Info.InitColIdx = FK08ColIdx.TrkTnk
                        End If
                     End With

                  End If

               ElseIf i_Ret = 15 Then
                  'データなし

               Else
                  ' A read failure ends the launch, and Finally shows the reader's message.
                  Return iRet

               End If
            End If

         End With

         '========================
         '単価計算ダイアログを表示
         '========================
         fm_Single = New FRM_FK08()

         ' An aborted form is never shown; -255 is returned and Finally disposes it.
         If fm_Single.DialogResult = Windows.Forms.DialogResult.Abort Then
            Return iRet
         End If

         fm_Single.ShowDialog(PI_OwnerForm)
         fm_Single.Dispose()
         fm_Single = Nothing

         ' On a pick, the period name chosen in the dialog is returned too. On cancel, PO_KikanNm
         ' keeps whatever the caller passed in.
         If m_FK08Info.IsSelected Then
            iRet = 0
            PO_UriTnk = m_FK08Info.SelectedTnk
            PO_KikanNm = m_FK08Info.SelectedKikanNm
         Else
            iRet = 100
         End If
         Return iRet

      Catch ex As Exception
         Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
         strErrMsg = ex.Message & vbCrLf _
                     & vbCrLf _
                     & st.GetMethod.ReflectedType.ToString & vbCrLf _
                     & st.GetMethod.Name

      Finally
         If fm_Single IsNot Nothing Then
            Try
               fm_Single.Dispose()
               fm_Single = Nothing
            Catch ex As Exception
            End Try
         End If

         If strErrMsg <> "" Then
            MessageBox.Show(strErrMsg, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
         End If
      End Try

      Return iRet

   End Function

   ''' <summary>
   ''' 得意先単価マスタを読み、データを返す
   ''' </summary>
   ''' <param name="PI_TokskCd">得意先コード</param>
   ''' <param name="PI_HinCd">商品コード</param>
   ''' <param name="PO_Struct">読み込みデータ</param>
   ''' <param name="PO_ErrMsg">エラーメッセージ</param>
   ''' <returns>
   ''' 0:正常終了
   ''' 15:該当データなし 
   ''' -255:エラー  
   ''' </returns>
   Private Function Read_M54_TOKSK_HIN_TNK(ByVal PI_TokskCd As String, _
                                             ByVal PI_HinCd As String, _
                                             ByRef PO_Struct As typMstTnk, _
                                             ByRef PO_ErrMsg As String) As Integer

      ' Becomes 15 for no row or 0 for a read row; any other outcome leaves -255.
      Dim iRet As Integer = -255
      Dim iReadRet As Com01Def.Com01Err
      Dim strSelSQL As String
      Dim ds As DataSet = Nothing

      Try
         PO_ErrMsg = ""
         ' Zeroes the holder first, so a no-row or failed read hands back all four prices as zero.
         PO_Struct.Initialize()
         strSelSQL = ""

         ' The query selects the customer-product row of the current company gstrKaiCd. Single
         ' quotes inside each code are doubled so the value stays within its string literal.
         strSelSQL = strSelSQL + "SELECT "
         strSelSQL = strSelSQL + " THT.URI_TNK_NUKI, THT.URI_TNK_KOMI, "
         strSelSQL = strSelSQL + " THT.URI_TNK_NUKI_RENT, THT.URI_TNK_KOMI_RENT "
         strSelSQL = strSelSQL + "FROM"
         strSelSQL = strSelSQL + " M54_TOKSK_HIN_TNK AS THT "
         strSelSQL = strSelSQL + "WHERE "
         strSelSQL = strSelSQL + " THT.TOKSK_CD = '" & Replace(PI_TokskCd, "'", "''") & "' AND "
         strSelSQL = strSelSQL + " THT.HIN_CD = '" & Replace(PI_HinCd, "'", "''") & "' AND "
         strSelSQL = strSelSQL + " THT.KAISYA_CD = '" + Replace(gstrKaiCd, "'", "''") & "' "

         ds = New DataSet
         ' ExecuteAdapter's Inv result becomes 15, the no-data code callers skip over. Any other
         ' non-Ok result sets the error message and keeps -255.
         iReadRet = gcnnMain.ExecuteAdapter(strSelSQL, ds, "")
         If iReadRet <> Com01Def.Com01Err.Ok Then
            If iReadRet = Com01Def.Com01Err.Inv Then
               iRet = 15
            Else
               PO_ErrMsg = "得意先別商品単価マスタの読み込みに失敗しました。"
            End If
            ' Exit Try leaves the holder zeroed and still runs Finally to dispose the DataSet.
            Exit Try
         End If

         ' Only the first returned row is used. CDec of a DBNull column raises an exception, which
         ' the catch turns into a message with -255.
         PO_Struct.TRK_TNK_NUKI = CDec(ds.Tables(0).Rows(0).Item("URI_TNK_NUKI"))
         PO_Struct.TRK_TNK_KOMI = CDec(ds.Tables(0).Rows(0).Item("URI_TNK_KOMI"))
         PO_Struct.TRK_TNK_NUKI_RENT = CDec(ds.Tables(0).Rows(0).Item("URI_TNK_NUKI_RENT"))
         PO_Struct.TRK_TNK_KOMI_RENT = CDec(ds.Tables(0).Rows(0).Item("URI_TNK_KOMI_RENT"))

         iRet = 0

      Catch ex As Exception
         Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
         PO_ErrMsg = ex.Message & vbCrLf _
                    & vbCrLf _
                    & st.GetMethod.ReflectedType.ToString & vbCrLf _
                    & st.GetMethod.Name

      Finally
         ' Disposal errors are swallowed so they cannot replace the return code or the message.
         Try
            If ds IsNot Nothing Then
               ds.Dispose()
               ds = Nothing
            End If
         Catch ex As Exception
         End Try

      End Try

      Return iRet

   End Function

   ''' <summary>
   ''' 得意先納入先数量別単価マスタを読み、データを返す
   ''' </summary>
   ''' <param name="PI_TokskCd">得意先コード</param>
   ''' <param name="PI_NounyuCd">納入先コード</param>
   ''' <param name="PI_HinCd">商品コード</param>
   ''' <param name="PI_UriSur">売上数量</param>
   ''' <param name="PO_Struct">読み込みデータ</param>
   ''' <param name="PO_ErrMsg">エラーメッセージ</param>
   ''' <returns>
   ''' 0:正常終了
   ''' 15:該当データなし 
   ''' -255:エラー  
   ''' </returns>
   Private Function Read_M56_T_N_HIN_SUR_TNK(ByVal PI_TokskCd As String, _
                                             ByVal PI_NounyuCd As String, _
                                             ByVal PI_HinCd As String, _
                                             ByVal PI_UriSur As Decimal, _
                                             ByRef PO_Struct As typMstTnk, _
                                             ByRef PO_ErrMsg As String) As Integer

      ' Same return codes as the customer-product reader: 0, 15 or -255.
      Dim iRet As Integer = -255
      Dim iReadRet As Com01Def.Com01Err
      Dim strSelSQL As String
      Dim ds As DataSet = Nothing

      Try
         PO_ErrMsg = ""
         ' Zeroes all four fields; the rental pair is never selected from this table, so it always
         ' comes back zero.
         PO_Struct.Initialize()
         strSelSQL = ""

         ' TOP 1 with ORDER BY TO_SUR picks the lowest upper bound that still covers the quantity.
         ' With tiers up to 10, 50 and 100, a quantity of 30 returns the 50 tier. A quantity of
         ' -30 also matches it through Math.Abs, and a quantity above every TO_SUR yields no row,
         ' code 15.
         strSelSQL = strSelSQL + "SELECT TOP 1 "
         strSelSQL = strSelSQL + " TNHT.URI_TNK_NUKI, TNHT.URI_TNK_KOMI "
         strSelSQL = strSelSQL + "FROM "
         strSelSQL = strSelSQL + " M56_T_N_HIN_SUR_TNK AS TNHT "
         strSelSQL = strSelSQL + "WHERE "
         strSelSQL = strSelSQL + " TNHT.TOKSK_CD = '" & Replace(PI_TokskCd, "'", "''") & "' AND "
         ' The delivery code is matched exactly, so the fourteen-space code and a real address
         ' code select different tiers.
         strSelSQL = strSelSQL + " TNHT.NOUNYU_CD = '" & Replace(PI_NounyuCd, "'", "''") & "' AND "
         strSelSQL = strSelSQL + " TNHT.HIN_CD = '" & Replace(PI_HinCd, "'", "''") & "' AND "
         strSelSQL = strSelSQL + " TNHT.TO_SUR >= " & Math.Abs(PI_UriSur) & " AND "
         strSelSQL = strSelSQL + " TNHT.KAISYA_CD = '" + Replace(gstrKaiCd, "'", "''") & "' "
         strSelSQL = strSelSQL + "ORDER BY "
         strSelSQL = strSelSQL + " TNHT.TO_SUR "

         ds = New DataSet
         iReadRet = gcnnMain.ExecuteAdapter(strSelSQL, ds, "")
         ' Inv maps to 15, no data; any other failure sets the quantity-table message.
         If iReadRet <> Com01Def.Com01Err.Ok Then
            If iReadRet = Com01Def.Com01Err.Inv Then
               iRet = 15
            Else
               PO_ErrMsg = "得意先納入先商品数量別単価マスタの読み込みに失敗しました。"
            End If
            Exit Try
         End If

         ' Only the sale pair is read from the chosen tier.
         PO_Struct.TRK_TNK_NUKI = CDec(ds.Tables(0).Rows(0).Item("URI_TNK_NUKI"))
         PO_Struct.TRK_TNK_KOMI = CDec(ds.Tables(0).Rows(0).Item("URI_TNK_KOMI"))

         iRet = 0

      Catch ex As Exception
         Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
         PO_ErrMsg = ex.Message & vbCrLf _
                    & vbCrLf _
                    & st.GetMethod.ReflectedType.ToString & vbCrLf _
                    & st.GetMethod.Name

      Finally
         Try
            If ds IsNot Nothing Then
               ds.Dispose()
               ds = Nothing
            End If
         Catch ex As Exception
         End Try

      End Try

      Return iRet

   End Function

   ''' <summary>
   ''' 仕入単価を取得する
   ''' </summary>
   ''' <param name="PI_SirTnkArg">マスタ引数</param>
   ''' <param name="PI_HinCd">[I/ ]検索するコード(商品コード)</param>
   ''' <param name="PO_SirTnk">[ /O]仕入単価</param>
   ''' <param name="PI_KakerituYouhi">[I/ ]掛率適用要否</param>
   ''' <returns>0:正常終了、-255:エラー</returns>
   Public Function GetSirTnk_Hanbai(ByVal PI_SirTnkArg As gtypFK08SirTnkArg, _
                                    ByVal PI_HinCd As String, _
                                    ByRef PO_SirTnk As Decimal, _
                                    Optional ByVal PI_KakerituYouhi As genmKakerituYouhi = genmKakerituYouhi.NotNeed) As Integer

      Dim i_Ret As Integer
      ' Every early Return hands back this -255.
      Dim iRet As Integer = -255 '関数戻り値
      Dim strErrMsg As String = ""
      Dim i_ReadRet As Integer

      Dim udtMstTnk As New typMstTnk
      ' Starts at 100, leaving product master prices unscaled unless the rate is switched on.
      Dim i_TkaKakeRate As Integer = 100
      Dim bln_UseTkaKakeRate As Boolean = True
      ' Once True, the product master step is skipped.
      Dim bln_FoundSirTnk As Boolean = False
      Dim bln_ReadHin As Boolean = False
      Dim decSirTnk As Decimal = Decimal.Zero

      Try

         ' Cleared first so an error leaves zero, not an earlier value.
         PO_SirTnk = Decimal.Zero

         If IsNothing(PI_KakerituYouhi) = True Then
            i_Ret = FK02_Search_Hin(PI_HinCd, False, FK02.FK02Siyokbn.SiyoAll, "", "", "", 0, -1, 0, 0)
            If i_Ret = 0 Then
               If gusrFK02_Hin.KAKERITU_YOUHI = 0 Then
                  '掛率を適用しない
                  bln_UseTkaKakeRate = False
               End If
            End If
            bln_ReadHin = True
         Else
            ' The default NotNeed keeps the rate at 100; any other value applies the supplier's
            ' rate.
            If PI_KakerituYouhi = genmKakerituYouhi.NotNeed Then
               '掛率を適用しない
               bln_UseTkaKakeRate = False
            End If
         End If

         '掛率設定
         If bln_UseTkaKakeRate Then
            ' The purchase side uses the supplier's sale rate from the Arg structure.
            i_TkaKakeRate = PI_SirTnkArg.TKA_KAKE_RATE
         End If

         '①仕入先商品別単価情報を探し、単価を得る
         If PI_SirTnkArg.SIRHIN_TANKA_KBN >= genmSirhinTankaKbn.SirHin Then
            ' The supplier-product price comes first when SIRHIN_TANKA_KBN is SirHin or above. No
            ' row or a zero price falls through to the product master.
            If bln_FoundSirTnk = False Then
               ' The reader puts the supplier prices into the TRK_TNK fields of the holder.
               i_ReadRet = Read_M55_SIRSK_HIN_TNK(PI_SirTnkArg.SIRSK_CD, PI_HinCd, udtMstTnk, strErrMsg)
               If i_ReadRet = 0 Then
                  If PI_SirTnkArg.ZeiType = FK08.FK08ZeiType.Komi Then
                     If udtMstTnk.TRK_TNK_KOMI <> Decimal.Zero Then
                        decSirTnk = udtMstTnk.TRK_TNK_KOMI
                        bln_FoundSirTnk = True
                     End If
                  Else
                     If udtMstTnk.TRK_TNK_NUKI <> Decimal.Zero Then
                        decSirTnk = udtMstTnk.TRK_TNK_NUKI
                        bln_FoundSirTnk = True
                     End If
                  End If
               ElseIf i_ReadRet <> 15 Then
                  ' A read failure returns -255, and Finally shows the reader's message.
                  Return iRet
               End If
            End If
         End If

         '②商品マスタの単価情報(標準売上、仕入、原価)をセットする
         If bln_FoundSirTnk = False Then

            ' Reads the product master only if it was not read earlier in this call.
            If bln_ReadHin = False Then
               i_Ret = FK02_Search_Hin(PI_HinCd, False, FK02.FK02Siyokbn.SiyoAll, "", "", "", 0, -1, 0, 0)
            End If

            If i_Ret = 0 Then
               If PI_SirTnkArg.ZeiType = FK08.FK08ZeiType.Komi Then
                  ' TKA_SYURUI picks the standard sales, standard purchase or standard cost price,
                  ' scaled by the rate. For example, HSIR_TNK_KOMI 600 at rate 110 gives 660. A
                  ' tax-included request for the cost kind always gives zero.
                  Select Case PI_SirTnkArg.TKA_SYURUI
                     Case genmSirskTkaSyurui.HyojunUri
                        decSirTnk = gusrFK02_Hin.HURI_TNK_KOMI * i_TkaKakeRate / 100

                     Case genmSirskTkaSyurui.HyojunSir
                        decSirTnk = gusrFK02_Hin.HSIR_TNK_KOMI * i_TkaKakeRate / 100

                     Case genmSirskTkaSyurui.HyojunGenka
                        decSirTnk = Decimal.Zero
                  End Select
               Else
                  ' Tax-excluded branch; here the cost kind reads HGEN_TNK_NUKI. A kind outside
                  ' the three cases leaves zero.
                  Select Case PI_SirTnkArg.TKA_SYURUI
                     Case genmSirskTkaSyurui.HyojunUri
                        decSirTnk = gusrFK02_Hin.HURI_TNK_NUKI * i_TkaKakeRate / 100

                     Case genmSirskTkaSyurui.HyojunSir
                        decSirTnk = gusrFK02_Hin.HSIR_TNK_NUKI * i_TkaKakeRate / 100

                     Case genmSirskTkaSyurui.HyojunGenka
                        decSirTnk = gusrFK02_Hin.HGEN_TNK_NUKI * i_TkaKakeRate / 100
                  End Select
               End If
               bln_FoundSirTnk = True

            ElseIf i_Ret = 15 Then
               ' An unknown product returns 0 with a zero purchase price, not an error.
               decSirTnk = Decimal.Zero
               bln_FoundSirTnk = True

            Else
               ' Other product master failures return -255 without a message from this function.
               Return iRet

            End If

         End If

         ' Every path ends in one rounding with the caller's mode, including the supplier-product
         ' price.
         decSirTnk = COM07_RoundDecimal(decSirTnk, gKetaTANKA_SYOSU_DISP, PI_SirTnkArg.KNG_HSU_FL, False)

         PO_SirTnk = decSirTnk
         iRet = 0

      Catch ex As Exception
         ' Message from the exception plus the declaring type and method name; iRet stays -255.
         Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
         strErrMsg = ex.Message & vbCrLf _
                     & vbCrLf _
                     & st.GetMethod.ReflectedType.ToString & vbCrLf _
                     & st.GetMethod.Name

      Finally
         If strErrMsg <> "" Then
            MessageBox.Show(strErrMsg, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
         End If
      End Try

      Return iRet

   End Function

   ''' <summary>
   ''' 仕入単価(レンタル)を取得する
   ''' </summary>
   ''' <param name="PI_SirTnkArg">マスタ引数</param>
   ''' <param name="PI_HinCd">[I/ ]検索するコード(商品コード)</param>
   ''' <param name="PO_SirTnk">[ /O]仕入単価</param>
   ''' <returns>0:正常終了、-255:エラー</returns>
   Public Function GetSirTnk_Rental(ByVal PI_SirTnkArg As gtypFK08SirTnkArg, _
                                    ByVal PI_HinCd As String, _
                                    ByRef PO_SirTnk As Decimal) As Integer

      ' Set to 0 only for an unknown product and at the end of the Try block.
      Dim iRet As Integer = -255 '関数戻り値
      Dim strErrMsg As String = ""
      Dim i_Ret As Integer
      Dim bln_UseTkaKakeRate As Boolean = True

      Dim decTanka As Decimal = Decimal.Zero

      Try

         ' Cleared first; the unknown-product exit leaves it at zero.
         PO_SirTnk = Decimal.Zero


         ' The product master is always read. The rental purchase lookup has no supplier-product
         ' step.
         i_Ret = FK02_Search_Hin(PI_HinCd, False, FK02.FK02Siyokbn.SiyoAll, "", "", "", 0, -1, 0, 0)
         If i_Ret <> 0 Then
            ' An unknown product returns 0 with PO_SirTnk at zero, and any other failure returns
            ' -255. Both exits still pass through Finally.
            If i_Ret = 15 Then
               '●商品マスタに存在しない商品コードの場合は、単価0で正常終了とする
               decTanka = Decimal.Zero
               iRet = 0
            End If
            Return iRet
         End If


         If PI_SirTnkArg.ZeiType = FK08.FK08ZeiType.Komi Then
            ' TKA_SYURUI_RENT picks the rental standard sales, purchase or cost price. The
            ' tax-included cost kind gives zero, and a kind outside the three cases leaves zero.
            Select Case PI_SirTnkArg.TKA_SYURUI_RENT
               Case genmSirskTkaSyurui.HyojunUri
                  decTanka = gusrFK02_Hin.HURI_TNK_KOMI_RENT

               Case genmSirskTkaSyurui.HyojunSir
                  decTanka = gusrFK02_Hin.HSIR_TNK_KOMI_RENT

               Case genmSirskTkaSyurui.HyojunGenka
                  decTanka = Decimal.Zero
            End Select
         Else
            Select Case PI_SirTnkArg.TKA_SYURUI_RENT
               Case genmSirskTkaSyurui.HyojunUri
                  decTanka = gusrFK02_Hin.HURI_TNK_NUKI_RENT

               Case genmSirskTkaSyurui.HyojunSir
                  decTanka = gusrFK02_Hin.HSIR_TNK_NUKI_RENT

               Case genmSirskTkaSyurui.HyojunGenka
                  decTanka = gusrFK02_Hin.HGEN_TNK_NUKI_RENT
            End Select
         End If

         ' Scaling depends only on the product's KAKERITU_YOUHI being 1, not on a caller argument.
         ' For example, 2000 at TKA_KAKE_RATE_RENT 90 gives 1800, which is then rounded. Without
         ' scaling, the master price is returned as read, with no rounding step.
         If FK02.gusrFK02_Hin.KAKERITU_YOUHI = 1 Then
            If bln_UseTkaKakeRate Then
               decTanka = decTanka * PI_SirTnkArg.TKA_KAKE_RATE_RENT / 100
               decTanka = COM07_RoundDecimal(decTanka, gKetaTANKA_SYOSU_DISP, PI_SirTnkArg.KNG_HSU_FL, False)
            End If
         End If


         PO_SirTnk = decTanka
         iRet = 0

      Catch ex As Exception
         ' Message from the exception plus the declaring type and method name; iRet stays -255.
         Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
         strErrMsg = ex.Message & vbCrLf _
                     & vbCrLf _
                     & st.GetMethod.ReflectedType.ToString & vbCrLf _
                     & st.GetMethod.Name

      Finally
         If strErrMsg <> "" Then
            MessageBox.Show(strErrMsg, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
         End If
      End Try

      Return iRet

   End Function

   ''' <summary>
   ''' 仕入単価に関する情報を表示する
   ''' </summary>
   ''' <returns>0:単価選択、100:キャンセル、-255:エラー</returns>
   Public Function ShowSirTnkBox_Hanbai(ByRef PI_OwnerForm As Form, _
                                        ByVal PI_SirTnkArg As gtypFK08SirTnkArg, _
                                        ByVal PI_HinCd As String, _
                                        ByVal PI_HinSyuBnr As genmHinSyuBnr, _
                                        ByRef PO_SirTnk As Decimal) As Integer

      ' Early exits return -255; the dialog outcome sets 0 or 100.
      Dim iRet As Integer = -255
      Dim strErrMsg As String = ""
      Dim i_Ret As Integer

      Dim udtMstTnk As New typMstTnk
      Dim fm_Single As FRM_FK08 = Nothing

      Try
         '========================
         '単価計算FORMの情報をセット
         '========================
         PO_SirTnk = 0

         With m_FK08Info
            ' Resets the shared record to the five-entry purchase layout before any row is filled.
            .InitializeForSirHanbai()

            ' Copies the supplier's tax type, sale rate and rounding mode for the dialog; row
            ' prices are stored unscaled.
            .ZeiType = PI_SirTnkArg.ZeiType
            .TKA_KAKE_RATE = PI_SirTnkArg.TKA_KAKE_RATE
            .KNG_HSU_FL = PI_SirTnkArg.KNG_HSU_FL

            '商品マスタを読み、単価行情報をセットする
            i_Ret = FK02_Search_Hin(PI_HinCd, False, FK02.FK02Siyokbn.SiyoAll, "", "", "", 0, -1, 0, 0)
            If i_Ret = 0 Then
               ' A product KAKERITU_YOUHI of 1 marks the three standard rows as rate-applicable.
               If gusrFK02_Hin.KAKERITU_YOUHI = 1 Then
                  '掛率を適用する
                  m_FK08Info.IsUseTkaKakeRate = True
               End If

               If PI_SirTnkArg.ZeiType = FK08.FK08ZeiType.Komi Then
                  With .Rows(rowId_Sir_Hanbai.HURI_TNK)
                     ' Unscaled standard sales price, rounded once and selectable.
                     .TrkTnk.Kin = gusrFK02_Hin.HURI_TNK_KOMI
                     .TrkTnk.Kin = COM07_RoundDecimal(.TrkTnk.Kin, gKetaTANKA_SYOSU_DISP, PI_SirTnkArg.KNG_HSU_FL, False)

                     .TrkTnk.IsUseTkaKakeRate = m_FK08Info.IsUseTkaKakeRate
                     .TrkTnk.CanSelect = True
                  End With

                  With .Rows(rowId_Sir_Hanbai.HSIR_TNK)
                     .TrkTnk.Kin = gusrFK02_Hin.HSIR_TNK_KOMI
                     .TrkTnk.Kin = COM07_RoundDecimal(.TrkTnk.Kin, gKetaTANKA_SYOSU_DISP, PI_SirTnkArg.KNG_HSU_FL, False)

                     .TrkTnk.IsUseTkaKakeRate = m_FK08Info.IsUseTkaKakeRate
                     .TrkTnk.CanSelect = True
                  End With

                  With .Rows(rowId_Sir_Hanbai.HGEN_TNK)
                     ' No tax-included cost price is read, so this row shows zero under Komi, yet
                     ' it stays selectable.
                     .TrkTnk.Kin = Decimal.Zero
                     .TrkTnk.Kin = COM07_RoundDecimal(.TrkTnk.Kin, gKetaTANKA_SYOSU_DISP, PI_SirTnkArg.KNG_HSU_FL, False)

                     .TrkTnk.IsUseTkaKakeRate = m_FK08Info.IsUseTkaKakeRate
                     .TrkTnk.CanSelect = True
                  End With

                  ' The starting row is the supplier's usual price kind; a kind outside the three
                  ' cases leaves row 0.
                  Select Case PI_SirTnkArg.TKA_SYURUI
                     Case genmSirskTkaSyurui.HyojunUri
                        .InitRowIdx = rowId_Sir_Hanbai.HURI_TNK
                        .InitColIdx = FK08ColIdx.TrkTnk

                     Case genmSirskTkaSyurui.HyojunSir
                        .InitRowIdx = rowId_Sir_Hanbai.HSIR_TNK
                        .InitColIdx = FK08ColIdx.TrkTnk

                     Case genmSirskTkaSyurui.HyojunGenka
                        .InitRowIdx = rowId_Sir_Hanbai.HGEN_TNK
                        .InitColIdx = FK08ColIdx.TrkTnk
                  End Select

               Else
                  ' Any ZeiType other than Komi reads the tax-excluded columns, including the cost
                  ' price.
                  With .Rows(rowId_Sir_Hanbai.HURI_TNK)
                     .TrkTnk.Kin = gusrFK02_Hin.HURI_TNK_NUKI
                     .TrkTnk.Kin = COM07_RoundDecimal(.TrkTnk.Kin, gKetaTANKA_SYOSU_DISP, PI_SirTnkArg.KNG_HSU_FL, False)

                     .TrkTnk.IsUseTkaKakeRate = m_FK08Info.IsUseTkaKakeRate
                     .TrkTnk.CanSelect = True
                  End With

                  With .Rows(rowId_Sir_Hanbai.HSIR_TNK)
                     .TrkTnk.Kin = gusrFK02_Hin.HSIR_TNK_NUKI
                     .TrkTnk.Kin = COM07_RoundDecimal(.TrkTnk.Kin, gKetaTANKA_SYOSU_DISP, PI_SirTnkArg.KNG_HSU_FL, False)

                     .TrkTnk.IsUseTkaKakeRate = m_FK08Info.IsUseTkaKakeRate
                     .TrkTnk.CanSelect = True
                  End With

                  With .Rows(rowId_Sir_Hanbai.HGEN_TNK)
                     .TrkTnk.Kin = gusrFK02_Hin.HGEN_TNK_NUKI
                     .TrkTnk.Kin = COM07_RoundDecimal(.TrkTnk.Kin, gKetaTANKA_SYOSU_DISP, PI_SirTnkArg.KNG_HSU_FL, False)

                     .TrkTnk.IsUseTkaKakeRate = m_FK08Info.IsUseTkaKakeRate
                     .TrkTnk.CanSelect = True
                  End With

                  Select Case PI_SirTnkArg.TKA_SYURUI
                     Case genmSirskTkaSyurui.HyojunUri
                        .InitRowIdx = rowId_Sir_Hanbai.HURI_TNK
                        .InitColIdx = FK08ColIdx.TrkTnk

                     Case genmSirskTkaSyurui.HyojunSir
                        .InitRowIdx = rowId_Sir_Hanbai.HSIR_TNK
                        .InitColIdx = FK08ColIdx.TrkTnk

                     Case genmSirskTkaSyurui.HyojunGenka
                        .InitRowIdx = rowId_Sir_Hanbai.HGEN_TNK
                        .InitColIdx = FK08ColIdx.TrkTnk
                  End Select

               End If

            ElseIf i_Ret = 15 Then
               ' An unknown product stops the launch with this message and -255.
               strErrMsg = "商品マスタに存在しない商品コードのため、" & vbCrLf & _
                           "単価計算ダイアログを表示できません。"
               Return iRet

            Else
               ' Other product master failures return -255 silently.
               Return iRet

            End If

            ' The supplier-product row becomes visible and selectable whenever a row exists. Only
            ' a nonzero price moves the starting row to it.
            If PI_SirTnkArg.SIRHIN_TANKA_KBN >= genmSirhinTankaKbn.SirHin Then
               i_Ret = Read_M55_SIRSK_HIN_TNK(PI_SirTnkArg.SIRSK_CD, PI_HinCd, udtMstTnk, strErrMsg)
               If i_Ret = 0 Then
                  If PI_SirTnkArg.ZeiType = FK08.FK08ZeiType.Komi Then
                     With .Rows(rowId_Sir_Hanbai.S_H_TNK)
                        .IsVisible = True
                        .TrkTnk.Kin = udtMstTnk.TRK_TNK_KOMI
                        .TrkTnk.Kin = COM07_RoundDecimal(.TrkTnk.Kin, gKetaTANKA_SYOSU_DISP, PI_SirTnkArg.KNG_HSU_FL, False)

                        .TrkTnk.CanSelect = True

                        If udtMstTnk.TRK_TNK_KOMI <> Decimal.Zero Then
                           m_FK08Info.InitRowIdx = rowId_Sir_Hanbai.S_H_TNK
                           m_FK08Info.InitColIdx = FK08ColIdx.TrkTnk
                        End If
                     End With

                  Else
                     With .Rows(rowId_Sir_Hanbai.S_H_TNK)
                        .IsVisible = True
                        .TrkTnk.Kin = udtMstTnk.TRK_TNK_NUKI
                        .TrkTnk.Kin = COM07_RoundDecimal(.TrkTnk.Kin, gKetaTANKA_SYOSU_DISP, PI_SirTnkArg.KNG_HSU_FL, False)

                        .TrkTnk.CanSelect = True

                        If udtMstTnk.TRK_TNK_NUKI <> Decimal.Zero Then
                           m_FK08Info.InitRowIdx = rowId_Sir_Hanbai.S_H_TNK
                           m_FK08Info.InitColIdx = FK08ColIdx.TrkTnk
                        End If
                     End With
                  End If

               ElseIf i_Ret = 15 Then
                  'データなし

               Else
                  ' A read failure ends the launch with the reader's message.
                  Return iRet

               End If
            End If

            ' The loss row is always filled from the product master and is selectable at zero.
            With .Rows(rowId_Sir_Hanbai.MESSON_TNK)
               If PI_SirTnkArg.ZeiType = FK08.FK08ZeiType.Komi Then
                  .TrkTnk.Kin = gusrFK02_Hin.MESSON_TNK_KOMI
               Else
                  .TrkTnk.Kin = gusrFK02_Hin.MESSON_TNK_NUKI
               End If
               .TrkTnk.Kin = COM07_RoundDecimal(.TrkTnk.Kin, gKetaTANKA_SYOSU_DISP, PI_SirTnkArg.KNG_HSU_FL, False)

               .TrkTnk.CanSelect = True
            End With

            ' A Messon product starts on the loss row, overriding the supplier-product and price
            ' kind choices.
            If PI_HinSyuBnr = genmHinSyuBnr.Messon Then
               .InitRowIdx = rowId_Sir_Hanbai.MESSON_TNK
               .InitColIdx = FK08ColIdx.TrkTnk
            End If

         End With

         '========================
         '単価計算ダイアログを表示
         '========================
         fm_Single = New FRM_FK08()

         ' An aborted form is not shown; -255 is returned and Finally disposes it.
         If fm_Single.DialogResult = Windows.Forms.DialogResult.Abort Then
            Return iRet
         End If

         ' Blocks until the dialog closes; the result is read back from m_FK08Info.
         fm_Single.ShowDialog(PI_OwnerForm)
         fm_Single.Dispose()
         fm_Single = Nothing

         ' IsSelected was reset by InitializeForSirHanbai, so only a pick made in the dialog
         ' returns 0; a cancel returns 100.
         If m_FK08Info.IsSelected Then
            iRet = 0
            PO_SirTnk = m_FK08Info.SelectedTnk
         Else
            iRet = 100
         End If
         Return iRet

      Catch ex As Exception
         Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
         strErrMsg = ex.Message & vbCrLf _
                     & vbCrLf _
                     & st.GetMethod.ReflectedType.ToString & vbCrLf _
                     & st.GetMethod.Name

      Finally
         ' Disposes a form left undisposed by an exception, ignoring disposal errors.
         If fm_Single IsNot Nothing Then
            Try
               fm_Single.Dispose()
               fm_Single = Nothing
            Catch ex As Exception
            End Try
         End If

         If strErrMsg <> "" Then
            MessageBox.Show(strErrMsg, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
         End If
      End Try

      Return iRet

   End Function

   ''' <summary>
   ''' 仕入単価に関する情報を表示する
   ''' </summary>
   ''' <returns>0:単価選択、100:キャンセル、-255:エラー</returns>
   Public Function ShowSirTnkBox_Rental(ByRef PI_OwnerForm As Form, _
                                        ByVal PI_SirTnkArg As gtypFK08SirTnkArg, _
                                        ByVal PI_HinCd As String, _
                                        ByRef PO_SirTnk As Decimal) As Integer

      ' Early exits return -255; the dialog outcome sets 0 or 100.
      Dim iRet As Integer = -255
      Dim strErrMsg As String = ""
      Dim i_Ret As Integer

      Dim fm_Single As FRM_FK08 = Nothing

      Try

         ' Cleared before setup, so cancel and error leave zero.
         PO_SirTnk = 0

         '========================
         '単価計算FORMの情報をセット
         '========================
         With m_FK08Info

            ' Resets the shared record to the three-row rental purchase layout.
            .InitializeForSirRental()

            .ZeiType = PI_SirTnkArg.ZeiType
            ' The rental launch uses the supplier's rental rate.
            .TKA_KAKE_RATE = PI_SirTnkArg.TKA_KAKE_RATE_RENT
            .KNG_HSU_FL = PI_SirTnkArg.KNG_HSU_FL

            '商品マスタを読み、単価行情報をセットする
            i_Ret = FK02_Search_Hin(PI_HinCd, False, FK02.FK02Siyokbn.SiyoAll, "", "", "", 0, -1, 0, 0)
            ' The product read is checked before any row is filled: 15 sets the unknown-product
            ' message, and any other failure returns -255 silently.
            If i_Ret <> 0 Then
               If i_Ret = 15 Then
                  strErrMsg = "商品マスタに存在しない商品コードのため、" & vbCrLf & _
                              "単価計算ダイアログを表示できません。"
               End If
               Return iRet
            End If

            ' A product KAKERITU_YOUHI of 1 marks all three rows as rate-applicable.
            If FK02.gusrFK02_Hin.KAKERITU_YOUHI = 1 Then
               '掛率を適用する
               m_FK08Info.IsUseTkaKakeRate = True
            End If

            If PI_SirTnkArg.ZeiType = FK08.FK08ZeiType.Komi Then
               With .Rows(rowId_Sir_Rental.HURI_TNK)
                  ' Unscaled rental standard sales price, rounded once and selectable.
                  .TrkTnk.Kin = gusrFK02_Hin.HURI_TNK_KOMI_RENT
                  .TrkTnk.Kin = COM07_RoundDecimal(.TrkTnk.Kin, gKetaTANKA_SYOSU_DISP, PI_SirTnkArg.KNG_HSU_FL, False)

                  .TrkTnk.IsUseTkaKakeRate = m_FK08Info.IsUseTkaKakeRate
                  .TrkTnk.CanSelect = True
               End With

               With .Rows(rowId_Sir_Rental.HSIR_TNK)
                  .TrkTnk.Kin = gusrFK02_Hin.HSIR_TNK_KOMI_RENT
                  .TrkTnk.Kin = COM07_RoundDecimal(.TrkTnk.Kin, gKetaTANKA_SYOSU_DISP, PI_SirTnkArg.KNG_HSU_FL, False)

                  .TrkTnk.IsUseTkaKakeRate = m_FK08Info.IsUseTkaKakeRate
                  .TrkTnk.CanSelect = True
               End With

               With .Rows(rowId_Sir_Rental.HGEN_TNK)
                  ' The tax-included cost row is always zero, yet it remains selectable.
                  .TrkTnk.Kin = Decimal.Zero
                  .TrkTnk.Kin = COM07_RoundDecimal(.TrkTnk.Kin, gKetaTANKA_SYOSU_DISP, PI_SirTnkArg.KNG_HSU_FL, False)

                  .TrkTnk.IsUseTkaKakeRate = m_FK08Info.IsUseTkaKakeRate
                  .TrkTnk.CanSelect = True
               End With

               ' The starting row follows TKA_SYURUI_RENT. No other step moves it, since this
               ' layout has no optional rows.
               Select Case PI_SirTnkArg.TKA_SYURUI_RENT
                  Case genmSirskTkaSyurui.HyojunUri
                     .InitRowIdx = rowId_Sir_Rental.HURI_TNK
                     .InitColIdx = FK08ColIdx.TrkTnk

                  Case genmSirskTkaSyurui.HyojunSir
                     .InitRowIdx = rowId_Sir_Rental.HSIR_TNK
                     .InitColIdx = FK08ColIdx.TrkTnk

                  Case genmSirskTkaSyurui.HyojunGenka
                     .InitRowIdx = rowId_Sir_Rental.HGEN_TNK
                     .InitColIdx = FK08ColIdx.TrkTnk
               End Select

            Else
               ' Any ZeiType other than Komi reads the tax-excluded rental columns, including the
               ' cost price.
               With .Rows(rowId_Sir_Rental.HURI_TNK)
                  .TrkTnk.Kin = gusrFK02_Hin.HURI_TNK_NUKI_RENT
                  .TrkTnk.Kin = COM07_RoundDecimal(.TrkTnk.Kin, gKetaTANKA_SYOSU_DISP, PI_SirTnkArg.KNG_HSU_FL, False)

                  .TrkTnk.IsUseTkaKakeRate = m_FK08Info.IsUseTkaKakeRate
                  .TrkTnk.CanSelect = True
               End With

               With .Rows(rowId_Sir_Rental.HSIR_TNK)
                  .TrkTnk.Kin = gusrFK02_Hin.HSIR_TNK_NUKI_RENT
                  .TrkTnk.Kin = COM07_RoundDecimal(.TrkTnk.Kin, gKetaTANKA_SYOSU_DISP, PI_SirTnkArg.KNG_HSU_FL, False)

                  .TrkTnk.IsUseTkaKakeRate = m_FK08Info.IsUseTkaKakeRate
                  .TrkTnk.CanSelect = True
               End With

               With .Rows(rowId_Sir_Rental.HGEN_TNK)
                  .TrkTnk.Kin = gusrFK02_Hin.HGEN_TNK_NUKI_RENT
                  .TrkTnk.Kin = COM07_RoundDecimal(.TrkTnk.Kin, gKetaTANKA_SYOSU_DISP, PI_SirTnkArg.KNG_HSU_FL, False)

                  .TrkTnk.IsUseTkaKakeRate = m_FK08Info.IsUseTkaKakeRate
                  .TrkTnk.CanSelect = True
               End With

               Select Case PI_SirTnkArg.TKA_SYURUI_RENT
                  Case genmSirskTkaSyurui.HyojunUri
                     .InitRowIdx = rowId_Sir_Rental.HURI_TNK
                     .InitColIdx = FK08ColIdx.TrkTnk

                  Case genmSirskTkaSyurui.HyojunSir
                     .InitRowIdx = rowId_Sir_Rental.HSIR_TNK
                     .InitColIdx = FK08ColIdx.TrkTnk

                  Case genmSirskTkaSyurui.HyojunGenka
                     .InitRowIdx = rowId_Sir_Rental.HGEN_TNK
                     .InitColIdx = FK08ColIdx.TrkTnk
               End Select
            End If

         End With

         '========================
         '単価計算ダイアログを表示
         '========================
         fm_Single = New FRM_FK08()

         ' An aborted form is not shown; -255 is returned and Finally disposes it.
         If fm_Single.DialogResult = Windows.Forms.DialogResult.Abort Then
            Return iRet
         End If

         fm_Single.ShowDialog(PI_OwnerForm)
         fm_Single.Dispose()
         fm_Single = Nothing

         ' Only a pick made during the dialog returns 0 and the chosen price; a cancel returns
         ' 100.
         If m_FK08Info.IsSelected Then
            iRet = 0
            PO_SirTnk = m_FK08Info.SelectedTnk
         Else
            iRet = 100
         End If
         Return iRet

      Catch ex As Exception
         Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
         strErrMsg = ex.Message & vbCrLf _
                     & vbCrLf _
                     & st.GetMethod.ReflectedType.ToString & vbCrLf _
                     & st.GetMethod.Name

      Finally
         ' Disposes a form left undisposed by an exception; disposal errors are ignored.
         If fm_Single IsNot Nothing Then
            Try
               fm_Single.Dispose()
               fm_Single = Nothing
            Catch ex As Exception
            End Try
         End If

         If strErrMsg <> "" Then
            MessageBox.Show(strErrMsg, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
         End If
      End Try

      Return iRet

   End Function

   ''' <summary>
   ''' 仕入先単価マスタを読み、データを返す
   ''' </summary>
   ''' <param name="PI_SirskCd">仕入先コード</param>
   ''' <param name="PI_HinCd">商品コード</param>
   ''' <param name="PO_Struct">読み込みデータ</param>
   ''' <param name="PO_ErrMsg">エラーメッセージ</param>
   ''' <returns>
   ''' 0:正常終了
   ''' 15:該当データなし 
   ''' -255:エラー  
   ''' </returns>
   Private Function Read_M55_SIRSK_HIN_TNK(ByVal PI_SirskCd As String, _
                                             ByVal PI_HinCd As String, _
                                             ByRef PO_Struct As typMstTnk, _
                                             ByRef PO_ErrMsg As String) As Integer

      ' Same codes as the other readers: 0 for a row, 15 for none, -255 otherwise.
      Dim iRet As Integer = -255
      Dim iReadRet As Com01Def.Com01Err
      Dim strSelSQL As String
      Dim ds As DataSet = Nothing

      Try
         PO_ErrMsg = ""
         ' Zeroes the holder, so the rental pair, never selected here, always comes back zero.
         PO_Struct.Initialize()
         strSelSQL = ""

         ' Selects the supplier-product row of the current company, doubling single quotes in each
         ' code so the value stays inside its literal.
         strSelSQL = strSelSQL + "SELECT "
         strSelSQL = strSelSQL + " SHT.SIR_TNK_NUKI, SHT.SIR_TNK_KOMI "
         strSelSQL = strSelSQL + "FROM"
         strSelSQL = strSelSQL + " M55_SIRSK_HIN_TNK AS SHT "
         strSelSQL = strSelSQL + "WHERE "
         strSelSQL = strSelSQL + " SHT.SIRSK_CD = '" & Replace(PI_SirskCd, "'", "''") & "' AND "
         strSelSQL = strSelSQL + " SHT.HIN_CD = '" & Replace(PI_HinCd, "'", "''") & "' AND "
         strSelSQL = strSelSQL + " SHT.KAISYA_CD = '" + Replace(gstrKaiCd, "'", "''") & "' "

         ds = New DataSet
         ' Inv maps to 15, no data; any other failure sets the supplier-table message.
         iReadRet = gcnnMain.ExecuteAdapter(strSelSQL, ds, "")
         If iReadRet <> Com01Def.Com01Err.Ok Then
            If iReadRet = Com01Def.Com01Err.Inv Then
               iRet = 15
            Else
               PO_ErrMsg = "仕入先別商品単価マスタの読み込みに失敗しました。"
            End If
            Exit Try
         End If

         ' The supplier prices are stored in the TRK_TNK fields, and GetSirTnk_Hanbai and
         ' ShowSirTnkBox_Hanbai read them from there. Only the first returned row is used.
         PO_Struct.TRK_TNK_NUKI = CDec(ds.Tables(0).Rows(0).Item("SIR_TNK_NUKI"))
         PO_Struct.TRK_TNK_KOMI = CDec(ds.Tables(0).Rows(0).Item("SIR_TNK_KOMI"))

         iRet = 0

      Catch ex As Exception
         Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
         PO_ErrMsg = ex.Message & vbCrLf _
                    & vbCrLf _
                    & st.GetMethod.ReflectedType.ToString & vbCrLf _
                    & st.GetMethod.Name

      Finally
         ' Disposal errors are swallowed so they cannot change the return code.
         Try
            If ds IsNot Nothing Then
               ds.Dispose()
               ds = Nothing
            End If
         Catch ex As Exception
         End Try

      End Try

      Return iRet

   End Function

End Module
