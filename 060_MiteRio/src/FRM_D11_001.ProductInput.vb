' These imports serve one routine: the routine that fills a detail record of the entry grid
' spd1_Main after an item code is entered on it. The record spans m_SpdInfo.DanSuu grid rows, and
' every cell is found as the starting row plus a field's Dan offset, in the field's Retu column.
' The routine clears the record's cells and copies the item values from PI_HinStruct into them. It
' then branches on the record's category code to choose the warehouse, the product type, the cost
' price and the sales price. Last, it recalculates the record and adds a new empty record when
' this one was the last. It refreshes the totals only when the caller asks for it.
Imports System.Data.SqlClient
Imports System.Environment
Imports System.Math
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports GrapeCity.Win.Editors
Imports MiteRio.FKDef
Imports MiteRio.FkHbDef
Imports MiteRio.FK01
Imports MiteRio.FK02
Imports MiteRio.FK07
Imports MiteRio.FK08
Imports MiteRio.FK09
Imports MiteRio.M04_Syouhizei
Imports MiteRio.SpdComm
Imports MiteRio.SpdComm2
Imports MiteRio.Report_Common
Imports MiteRio.Com01_SpdHelper
Imports MiteRio.M05_ConfigFile
Imports MiteRio.M05_Config
Imports MiteRio.M21_Kihonjoho
Imports MiteRio.M30_Tokuisaki
Imports MiteRio.M40_Nounyuusaki
Imports MiteRio.M60_Kouseihin
Imports MiteRio.M61_Hanbaitanka
Imports MiteRio.M68_SirMeisaiDate
Imports MiteRio.M65_SetTanka
Imports MiteRio.Data_Common

Partial Public Class FRM_D11_001
    Inherits FRM_COM01_001


    '''<summary>
    '''商品画面　品コード入力時（内容の設定を行う）
    '''</summary>
    '''<param name="PI_SetOyakoFl">設定時のセットフラグ (デフォルト=セットフラグをOFFにする)</param>
    '''<param name="PI_SetOyaMeiKey">セット品で設定時の親明細キー (デフォルト=セットフラグがOFFのときは未使用 or 0を設定)</param>
    Private Sub SpdInput_On_HinCd_Input(ByVal PI_FirstRow As Integer, ByVal PI_HinStruct As FK02.gtypHin_Rec,
                                        Optional ByVal PI_RefreshTotal As Boolean = True,
                                        Optional ByVal PI_SetOyakoFl As genmSetOyakoFl = genmSetOyakoFl.Nasi,
                                        Optional ByVal PI_SetOyaMeiKey As Integer = 0)

        ' The Sub declaration above this line has no number. PI_FirstRow is the first grid row of
        ' the record. PI_HinStruct is the item record loaded for the entered code. PI_SetOyakoFl
        ' and PI_SetOyaMeiKey are written as they are into the SET_OYAKO_FL and SET_OYA_MEI_KEY
        ' cells.
        Const C_PROC_NAME As String = "spdInput_On_HinCd_Input"

        ' Msg collects any text that the Finally block shows in a warning box. Both the helper
        ' calls and the Catch block can fill it, so it must start out empty.
        Dim Msg As String = ""

        Try

            With m_SpdInfo
                ' The category code typed into the record decides which Select Case branch runs
                ' further down. It is read as a string, so only the exact listed codes match, and
                ' any other text falls to Case Else.
                Dim DENKU_SYU As String = SpdComm.GetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.DENKU_CD).Dan, .Fld(fldId.DENKU_CD).Retu)
                Dim DenkuIdx As Integer = FK07.FK07_GetDenkuIdx(m_DenkuUri, DENKU_SYU)
                ' The quantity must be read here, before the SUR cell is reset to zero below. This
                ' old quantity is later passed to GetUriTnk_Hanbai as the quantity for the sales
                ' price lookup.
                Dim TanaSur As Decimal = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.SUR).Dan, .Fld(fldId.SUR).Retu)
                ' The parent category is read before anything is written. For a parent row (Oya)
                ' this cell is overwritten further down with the row's own category. Case "591"
                ' uses the value read here to decide where its product type comes from.
                Dim OyaDenkuSyu As String = SpdComm.GetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.SET_OYA_DENKU_CD).Dan, .Fld(fldId.SET_OYA_DENKU_CD).Retu)
                Dim SoukoKbn As Integer = SpdComm.GetCellValue_Integer(spd1_Main, PI_FirstRow + .Fld(fldId.Sou_SOUKO_KBN).Dan, .Fld(fldId.Sou_SOUKO_KBN).Retu)

                ' The sales tax class of the item is trimmed once and used for three things: the
                ' tax rate lookup at the tax reference date, the KAZEI_CD cell, and the
                ' description lookup in m_KazeiUri.
                Dim UtiTaxKbn As String = Trim(PI_HinStruct.KAZEI_URICD)
                Dim UtiTaxRitu As Integer = MDL_FK14.FK14_GetZeirit(m_KazeiAll, UtiTaxKbn, m_KjnDate.TaxKjnYmd)
                SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.HIN_NM1).Dan, .Fld(fldId.HIN_NM1).Retu, Trim(PI_HinStruct.HIN_NM))
                SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.KIKAKU).Dan, .Fld(fldId.KIKAKU).Retu, Trim(PI_HinStruct.HIN_NM2))

                ' When the warehouse system is enabled, the warehouse cells are first emptied and
                ' the warehouse class is set to 1. Only the 510/511/591 category groups later fill
                ' them again from m_Tanto.
                If gunyUSE_SOUKO = genmKyokaKbn.Ari Then
                    '倉庫システムが使用可能な場合
                    SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.SOUKO_CD).Dan, .Fld(fldId.SOUKO_CD).Retu, "")
                    SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.SOUKO_RM).Dan, .Fld(fldId.SOUKO_RM).Retu, "")
                    SpdComm.SetCellValue_Integer(spd1_Main, PI_FirstRow + .Fld(fldId.Sou_SOUKO_KBN).Dan, .Fld(fldId.Sou_SOUKO_KBN).Retu, 1)
                End If

                ' HinsyuCd starts out empty, and the product type cells are cleared with it. The
                ' category branches below set them again. A category that reaches Case Else leaves
                ' them empty, with class 0.
                Dim HinsyuCd As String = ""
                SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.HIN_SYU_CD).Dan,
                                   .Fld(fldId.HIN_SYU_CD).Retu, HinsyuCd)
                SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.HIN_SYU_RM).Dan,
                                   .Fld(fldId.HIN_SYU_RM).Retu, "")
                SpdComm.SetCellValue_Integer(spd1_Main, PI_FirstRow + .Fld(fldId.HIN_SYU_BNR).Dan,
                                   .Fld(fldId.HIN_SYU_BNR).Retu, 0)

                ' From this point on the cells are reset to defaults: quantity 0, no end date, no
                ' period text, and cost and price 0. A category branch that sets no price
                ' therefore leaves the record with zero prices.
                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.SUR).Dan,
                                   .Fld(fldId.SUR).Retu, 0)
                SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.TANI_NM).Dan,
                                   .Fld(fldId.TANI_NM).Retu, Trim(PI_HinStruct.TANI_NM))
                Dim EndYmd As String = ""
                SpdComm.SetCellValue_Date(spd1_Main, PI_FirstRow + .Fld(fldId.MEI_END_YMD).Dan,
                                   .Fld(fldId.MEI_END_YMD).Retu, EndYmd)
                SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.KIKAN).Dan,
                                   .Fld(fldId.KIKAN).Retu, "")
                ' RefTnk holds the cost price that finally goes into GENTANKA. Every pricing
                ' branch overwrites it before it is signed and written.
                Dim RefTnk As Decimal = 0
                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.GENTANKA).Dan,
                                   .Fld(fldId.GENTANKA).Retu, RefTnk)
                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.TANKA).Dan,
                                   .Fld(fldId.TANKA).Retu, Decimal.Zero)
                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.TANKA).Dan,
                                   .Fld(fldId.TANKA).Retu, Decimal.Zero)
                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.TANKA).Dan,
                                   .Fld(fldId.TANKA).Retu, Decimal.Zero)
                SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.SIRSK_CD).Dan,
                                   .Fld(fldId.SIRSK_CD).Retu, Trim(PI_HinStruct.SIRSK_CD))
                SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.SIRSK_RM).Dan,
                                   .Fld(fldId.SIRSK_RM).Retu, Trim(PI_HinStruct.SIRSK_RM))
                ' Only a parent item of a set gets the set marker text in SET_FL. Child rows and
                ' normal rows get an empty string.
                If PI_SetOyakoFl = genmSetOyakoFl.Oya Then
                    SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.SET_FL).Dan, .Fld(fldId.SET_FL).Retu, "セット")
                Else
                    SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.SET_FL).Dan, .Fld(fldId.SET_FL).Retu, "")
                End If
                SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.KAZEI_CD).Dan, .Fld(fldId.KAZEI_CD).Retu, UtiTaxKbn)
                ' KazeiIdx is looked up with the untrimmed field plus .Trim. This gives the same
                ' key as UtiTaxKbn, and the index is used directly to read KAZEI_RM from
                ' m_KazeiUri.
                Dim KazeiIdx As Integer = FK07.FK07_GetKazeiIdx(m_KazeiUri, PI_HinStruct.KAZEI_URICD.Trim)
                SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.KAZEI_RM).Dan, .Fld(fldId.KAZEI_RM).Retu, m_KazeiUri(KazeiIdx).KAZEI_RM)
                SpdComm.SetCellValue_Integer(spd1_Main, PI_FirstRow + .Fld(fldId.ZEIRIT).Dan, .Fld(fldId.ZEIRIT).Retu, UtiTaxRitu)

                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.TANKA).Dan, .Fld(fldId.TANKA).Retu, Decimal.Zero)
                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.TANKA).Dan, .Fld(fldId.TANKA).Retu, Decimal.Zero)
                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.TANKA).Dan, .Fld(fldId.TANKA).Retu, Decimal.Zero)
                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.GENTANKA).Dan, .Fld(fldId.GENTANKA).Retu, Decimal.Zero)

                SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.Hin_JIGYOU_CD).Dan, .Fld(fldId.Hin_JIGYOU_CD).Retu, Trim(PI_HinStruct.JIGYOU_CD))

                ' These Hin_ cells keep copies of the item master values (unit quantity, rental
                ' cost, shipped item prices, stock flag, cost method) inside the record. Code that
                ' runs later can then use them without loading the item again.
                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.Hin_TANI_JUR).Dan, .Fld(fldId.Hin_TANI_JUR).Retu, PI_HinStruct.TANI_JUR)
                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.Hin_HGEN_TNK_NUKI_RENT).Dan, .Fld(fldId.Hin_HGEN_TNK_NUKI_RENT).Retu, PI_HinStruct.HGEN_TNK_NUKI_RENT)
                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.Hin_MESSON_TNK_NUKI).Dan, .Fld(fldId.Hin_MESSON_TNK_NUKI).Retu, PI_HinStruct.MESSON_TNK_NUKI)
                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.Hin_MESSON_TNK_KOMI).Dan, .Fld(fldId.Hin_MESSON_TNK_KOMI).Retu, PI_HinStruct.MESSON_TNK_KOMI)
                SpdComm.SetCellValue_Integer(spd1_Main, PI_FirstRow + .Fld(fldId.Hin_ZAIKO_YOUHI).Dan, .Fld(fldId.Hin_ZAIKO_YOUHI).Retu, PI_HinStruct.ZAIKO_YOUHI)

                SpdComm.SetCellValue_Integer(spd1_Main, PI_FirstRow + .Fld(fldId.Hin_GENKA_HOU).Dan, .Fld(fldId.Hin_GENKA_HOU).Retu, PI_HinStruct.GENKA_HOU)
                ' The set flag and the parent detail key are stored for every row. For a normal
                ' row they are the default Nasi and 0.
                SpdComm.SetCellValue_Integer(spd1_Main, PI_FirstRow + .Fld(fldId.SET_OYAKO_FL).Dan, .Fld(fldId.SET_OYAKO_FL).Retu, PI_SetOyakoFl)
                If PI_SetOyakoFl = genmSetOyakoFl.Oya Then
                    SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.SET_OYA_DENKU_CD).Dan, .Fld(fldId.SET_OYA_DENKU_CD).Retu, DENKU_SYU)
                End If
                SpdComm.SetCellValue_Integer(spd1_Main, PI_FirstRow + .Fld(fldId.SET_OYA_MEI_KEY).Dan, .Fld(fldId.SET_OYA_MEI_KEY).Retu, PI_SetOyaMeiKey)


                '------------------------------------------------------
                Dim GenkaTnk_Nuki As Decimal = PI_HinStruct.HGEN_TNK_NUKI
                '------------------------------------------------------
                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.GenTnk_Standard).Dan, .Fld(fldId.GenTnk_Standard).Retu, GenkaTnk_Nuki)


                ' The last purchase price is read only for items whose cost method is LastSir. For
                ' any other method it is 0. The value goes into GenTnk_LastSir either way, so the
                ' cell is always refreshed.
                Dim LastSir As Decimal
                If PI_HinStruct.GENKA_HOU = FKDef.genmGenkaHou.LastSir Then
                    '単価マスターから得る場合
                    '-----------------------
                    GetLastSirTnk(PI_HinStruct.HIN_CD, m_Target.TAX_PROC_FL, UtiTaxRitu, m_KjnDate.GenkaKjnYmd, LastSir, Msg)
                    '-----------------------
                Else
                    LastSir = 0
                End If
                ' The standard cost (GenTnk_Standard) and the last purchase cost (GenTnk_LastSir)
                ' are both kept in the row. The category branches choose one of them as RefTnk,
                ' depending on GENKA_HOU.
                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.GenTnk_LastSir).Dan, .Fld(fldId.GenTnk_LastSir).Retu, LastSir)

                ' The GENKA cell always starts at zero here. Nothing in this routine computes it.
                Dim GenkaArari As Decimal = 0
                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.GENKA).Dan, .Fld(fldId.GENKA).Retu, GenkaArari)

                ' UriTnk is the sales price before the sign is applied. HinsyuIdx is declared
                ' without a value, so it is 0 until a lookup sets it. This matters in case "591".
                Dim UriTnk As Decimal
                Dim HinsyuIdx As Integer
                Dim HinsyuBnr As genmHinSyuBnr

                '---商品分類で名称を設定する----------
                Select Case DENKU_SYU
                    ' For these codes the product type comes from the item. The sales price
                    ' depends on the type class: shipped items (Messon) use the fixed price of the
                    ' item, lump-sum rentals use the period price table, and all other types use
                    ' the normal sales price lookup.
                    Case "510", "520", "530"
                        If gunyUSE_SOUKO = genmKyokaKbn.Ari Then
                            SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.SOUKO_CD).Dan, .Fld(fldId.SOUKO_CD).Retu, Trim(m_Tanto.SOUKO_CD))
                            SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.SOUKO_RM).Dan, .Fld(fldId.SOUKO_RM).Retu, Trim(m_Tanto.SOUKO_RM))
                            SpdComm.SetCellValue_Integer(spd1_Main, PI_FirstRow + .Fld(fldId.Sou_SOUKO_KBN).Dan, .Fld(fldId.Sou_SOUKO_KBN).Retu, m_Tanto.SOUKO_KBN)
                        End If

                        ' An item with no product type code falls back to "001". The code written
                        ' to the cell always matches the code used for the lookup index.
                        HinsyuCd = Trim(PI_HinStruct.HIN_SYU_CD)
                        If HinsyuCd = "" Then HinsyuCd = "001"
                        SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.HIN_SYU_CD).Dan, .Fld(fldId.HIN_SYU_CD).Retu, HinsyuCd)
                        ' The index from FK07_GetHinsyuIdx is used directly on m_Hinsyu. The name
                        ' and the class are both taken from that same entry.
                        HinsyuIdx = FK07.FK07_GetHinsyuIdx(m_Hinsyu, HinsyuCd, 0)
                        SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.HIN_SYU_RM).Dan, .Fld(fldId.HIN_SYU_RM).Retu, m_Hinsyu(HinsyuIdx).HIN_SYU_RM)
                        HinsyuBnr = m_Hinsyu(HinsyuIdx).HIN_SYU_BNR
                        SpdComm.SetCellValue_Integer(spd1_Main, PI_FirstRow + .Fld(fldId.HIN_SYU_BNR).Dan, .Fld(fldId.HIN_SYU_BNR).Retu, m_Hinsyu(HinsyuIdx).HIN_SYU_BNR)


                        ' The product type class, not the category code, chooses the pricing
                        ' method inside this branch.
                        Select Case HinsyuBnr
                            Case FKDef.genmHinSyuBnr.Messon
                                '送り品のときの単価は 明細ファイルのものをそのまま使う
                                '------------------------------------------------------
                                RefTnk = 0
                                ' When tax is handled per detail line (DenUti), the price
                                ' including tax is used. Otherwise the price without tax is used.
                                ' The cost price stays 0 for shipped items.
                                If m_Target.TAX_PROC_FL = genmTaxProcFl.DenUti Then
                                    UriTnk = PI_HinStruct.MESSON_TNK_KOMI
                                Else
                                    UriTnk = PI_HinStruct.MESSON_TNK_NUKI
                                End If
                                '------------------------------------------------------

                            Case FKDef.genmHinSyuBnr.Rent_Ikkatu
                                ' The contract period end comes from the header field
                                ' txtKikanEndYmd. If it is blank, the start reference date takes
                                ' its place, so the period lookup covers at least one day.
                                Dim KikanEndYmd As String = Trim(txtKikanEndYmd.Text)

                                ' The contract end date from the header is copied into the row's
                                ' end date. Only lump-sum rental rows get a date here; all other
                                ' rows keep the empty date written earlier.
                                EndYmd = Trim(txtEndYmd.Text)
                                SpdComm.SetCellValue_Date(spd1_Main, PI_FirstRow + .Fld(fldId.MEI_END_YMD).Dan, .Fld(fldId.MEI_END_YMD).Retu, EndYmd)

                                '一括賃貸のときは 個別の期間単価テーブル（契約終了日）から単価を取得する
                                '------------------------------------------------------
                                RefTnk = PI_HinStruct.HGEN_TNK_NUKI_RENT

                                Dim i As Integer
                                Dim j As Integer
                                Dim SetOmoteTanka As String
                                'xxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxx
                                SetOmoteTanka = ""
                                'xxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxx

                                If KikanEndYmd = "" Then
                                    ' Example: when txtKikanEndYmd is blank and StartYmd holds a
                                    ' date, the lookup runs from StartYmd to StartYmd.
                                    KikanEndYmd = m_KjnDate.StartYmd
                                End If
                                ' If either date is still blank, both indexes are set to 0 and the
                                ' period label stays empty. The rental price then comes from the
                                ' first period table and its first entry.
                                If m_KjnDate.StartYmd.Trim = "" Or KikanEndYmd.Trim = "" Then
                                    '特殊ケースパターン１（売上単価検索で行われる処理）
                                    '値引にしないのを承知で行う
                                    i = 0
                                    j = 0
                                    SetOmoteTanka = ""
                                Else
                                    '-----------------------------------------------------------------------
                                    If GetMatchIdxFromKikanTnkLst(PI_HinStruct.HIN_CD, m_KjnDate.StartYmd, KikanEndYmd, i, j, SetOmoteTanka, Msg, True) <> 0 Then
                                        ' A nonzero return leaves the Try block at once. The cells
                                        ' written so far stay as they are, the row recalculation,
                                        ' row add and total refresh are skipped, and Finally still
                                        ' shows any message in Msg.
                                        Exit Try
                                    End If
                                    '-----------------------------------------------------------------------
                                End If

                                'xxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxx
                                SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.KIKAN).Dan, .Fld(fldId.KIKAN).Retu, SetOmoteTanka)
                                'xxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxx

                                '-------------------------------------------------------------------------
                                '個別の期間単価テーブル（検索日付：契約−契約終了日）から単価を取得する
                                '-------------------------------------------------------------------------
                                With m_FK08UriTnkArg
                                    ' i selects the period price table of m_KikanTnk, and j
                                    ' selects the entry within it. Both come from
                                    ' GetMatchIdxFromKikanTnkLst, or are 0 when a date is blank.
                                    ' No rate multiplier is applied (NotNeed).
                                    Call FK08.GetUriTnk_Rental(m_FK08UriTnkArg, PI_HinStruct.HIN_CD, m_KikanTnk(i).KikanTnkLst, j, UriTnk, genmKakerituYouhi.NotNeed)
                                End With
                            ' For all other product types, the cost follows the item's cost
                            ' method. The sales price comes from GetUriTnk_Hanbai, using the
                            ' delivery destination in the header, the item code, the quantity read
                            ' before the reset, and the rate flag of the item.
                            Case Else
                                Select Case PI_HinStruct.GENKA_HOU
                                    Case genmGenkaHou.LastSir
                                        RefTnk = LastSir
                                    Case Else
                                        RefTnk = GenkaTnk_Nuki
                                End Select

                                '----------------------------------------------------------------------------------------------------
                                FK08.GetUriTnk_Hanbai(m_FK08UriTnkArg, Me.txtNounyuCd.Text, PI_HinStruct.HIN_CD, TanaSur,
                                                      UriTnk, FK08.FK08GetUriTnk_SorceTable.None, PI_HinStruct.KAKERITU_YOUHI)
                                '----------------------------------------------------------------------------------------------------
                        End Select

                        '-------------------------
                        '在庫調整時は売上と符号を逆にする
                        RefTnk = System.Math.Abs(RefTnk) * m_DenkuUri(DenkuIdx).TANKA_FUGO
                        ' The sign of the category decides the sign of the stored price. Example:
                        ' a cost of -120 with TANKA_FUGO -1 gives Abs 120 × -1 = -120, and with
                        ' TANKA_FUGO +1 gives 120. Whatever sign the source price has, the
                        ' category's sign wins.
                        SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.GENTANKA).Dan, .Fld(fldId.GENTANKA).Retu, RefTnk)

                        ' The sales price gets the same sign rule as the cost, so the price and
                        ' the cost of a record always carry the category's sign.
                        UriTnk = System.Math.Abs(UriTnk) * m_DenkuUri(DenkuIdx).TANKA_FUGO
                        SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.TANKA).Dan, .Fld(fldId.TANKA).Retu, UriTnk)

                        ' For every category code except the Case Else group, the component
                        ' quantity of the item is copied into KOUSEI_SUR.
                        SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.KOUSEI_SUR).Dan, .Fld(fldId.KOUSEI_SUR).Retu, PI_HinStruct.M60_KOUSEI_SUR)

                    ' These codes always use product type "002", whatever type the item has. The
                    ' cost follows the cost method, and the sales price uses the normal lookup;
                    ' there are no shipped or rental branches here.
                    Case "511", "521", "531"
                        If gunyUSE_SOUKO = genmKyokaKbn.Ari Then
                            SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.SOUKO_CD).Dan, .Fld(fldId.SOUKO_CD).Retu, Trim(m_Tanto.SOUKO_CD))
                            SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.SOUKO_RM).Dan, .Fld(fldId.SOUKO_RM).Retu, Trim(m_Tanto.SOUKO_RM))
                            SpdComm.SetCellValue_Integer(spd1_Main, PI_FirstRow + .Fld(fldId.Sou_SOUKO_KBN).Dan, .Fld(fldId.Sou_SOUKO_KBN).Retu, m_Tanto.SOUKO_KBN)
                        End If

                        ' The product type code is fixed, so the index lookup, the name and the
                        ' class always come from the m_Hinsyu entry for "002".
                        HinsyuCd = "002"
                        SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.HIN_SYU_CD).Dan, .Fld(fldId.HIN_SYU_CD).Retu, HinsyuCd)
                        HinsyuIdx = FK07.FK07_GetHinsyuIdx(m_Hinsyu, HinsyuCd, 0)
                        SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.HIN_SYU_RM).Dan, .Fld(fldId.HIN_SYU_RM).Retu, m_Hinsyu(HinsyuIdx).HIN_SYU_RM)
                        HinsyuBnr = m_Hinsyu(HinsyuIdx).HIN_SYU_BNR
                        SpdComm.SetCellValue_Integer(spd1_Main, PI_FirstRow + .Fld(fldId.HIN_SYU_BNR).Dan, .Fld(fldId.HIN_SYU_BNR).Retu, m_Hinsyu(HinsyuIdx).HIN_SYU_BNR)

                        Select Case PI_HinStruct.GENKA_HOU
                            Case genmGenkaHou.LastSir
                                RefTnk = LastSir
                            Case Else
                                RefTnk = GenkaTnk_Nuki
                        End Select

                        ' The cost is signed and written before the price lookup, the same way as
                        ' in the 510 branch.
                        RefTnk = System.Math.Abs(RefTnk) * m_DenkuUri(DenkuIdx).TANKA_FUGO
                        SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.GENTANKA).Dan, .Fld(fldId.GENTANKA).Retu, RefTnk)

                        '----------------------------------------------------------------------------------------------------
                        FK08.GetUriTnk_Hanbai(m_FK08UriTnkArg, Me.txtNounyuCd.Text, PI_HinStruct.HIN_CD, TanaSur,
                                              UriTnk, FK08.FK08GetUriTnk_SorceTable.None, PI_HinStruct.KAKERITU_YOUHI)
                        '----------------------------------------------------------------------------------------------------

                        UriTnk = System.Math.Abs(UriTnk) * m_DenkuUri(DenkuIdx).TANKA_FUGO
                        ' The signed sales price is written into the same TANKA cell that was
                        ' reset to zero earlier.
                        SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.TANKA).Dan, .Fld(fldId.TANKA).Retu, UriTnk)

                        SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.KOUSEI_SUR).Dan, .Fld(fldId.KOUSEI_SUR).Retu, PI_HinStruct.M60_KOUSEI_SUR)

                    ' These codes set product type "002" and the component quantity only. No
                    ' warehouse and no prices are set, so GENTANKA and TANKA stay at the zeros
                    ' written above.
                    Case "512", "522", "532"
                        HinsyuCd = "002"
                        SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.HIN_SYU_CD).Dan, .Fld(fldId.HIN_SYU_CD).Retu, HinsyuCd)
                        HinsyuIdx = FK07.FK07_GetHinsyuIdx(m_Hinsyu, HinsyuCd, 0)
                        SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.HIN_SYU_RM).Dan, .Fld(fldId.HIN_SYU_RM).Retu, m_Hinsyu(HinsyuIdx).HIN_SYU_RM)
                        HinsyuBnr = m_Hinsyu(HinsyuIdx).HIN_SYU_BNR
                        SpdComm.SetCellValue_Integer(spd1_Main, PI_FirstRow + .Fld(fldId.HIN_SYU_BNR).Dan, .Fld(fldId.HIN_SYU_BNR).Retu, m_Hinsyu(HinsyuIdx).HIN_SYU_BNR)

                        SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.KOUSEI_SUR).Dan, .Fld(fldId.KOUSEI_SUR).Retu, PI_HinStruct.M60_KOUSEI_SUR)

                    ' Same handling as the 512 group: fixed type "002", the component quantity,
                    ' and no warehouse or price.
                    Case "513", "523", "533"
                        HinsyuCd = "002"
                        SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.HIN_SYU_CD).Dan, .Fld(fldId.HIN_SYU_CD).Retu, HinsyuCd)
                        HinsyuIdx = FK07.FK07_GetHinsyuIdx(m_Hinsyu, HinsyuCd, 0)
                        SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.HIN_SYU_RM).Dan, .Fld(fldId.HIN_SYU_RM).Retu, m_Hinsyu(HinsyuIdx).HIN_SYU_RM)
                        HinsyuBnr = m_Hinsyu(HinsyuIdx).HIN_SYU_BNR
                        SpdComm.SetCellValue_Integer(spd1_Main, PI_FirstRow + .Fld(fldId.HIN_SYU_BNR).Dan, .Fld(fldId.HIN_SYU_BNR).Retu, m_Hinsyu(HinsyuIdx).HIN_SYU_BNR)

                        SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.KOUSEI_SUR).Dan, .Fld(fldId.KOUSEI_SUR).Retu, PI_HinStruct.M60_KOUSEI_SUR)

                    Case "591"
                        If gunyUSE_SOUKO = genmKyokaKbn.Ari Then
                            SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.SOUKO_CD).Dan, .Fld(fldId.SOUKO_CD).Retu, Trim(m_Tanto.SOUKO_CD))
                            SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.SOUKO_RM).Dan, .Fld(fldId.SOUKO_RM).Retu, Trim(m_Tanto.SOUKO_RM))
                            SpdComm.SetCellValue_Integer(spd1_Main, PI_FirstRow + .Fld(fldId.Sou_SOUKO_KBN).Dan, .Fld(fldId.Sou_SOUKO_KBN).Retu, m_Tanto.SOUKO_KBN)
                        End If

                        ' The parent category is compared as a string with exactly "520" or "510".
                        ' The other 5x0 codes in the first branch ("530") do not match.
                        If OyaDenkuSyu = "520" Or OyaDenkuSyu = "510" Then
                            HinsyuCd = Trim(PI_HinStruct.HIN_SYU_CD)
                            If HinsyuCd = "" Then HinsyuCd = "001"
                            HinsyuIdx = FK07.FK07_GetHinsyuIdx(m_Hinsyu, HinsyuCd, 0)
                        End If
                        SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.HIN_SYU_CD).Dan, .Fld(fldId.HIN_SYU_CD).Retu, HinsyuCd)
                        SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.HIN_SYU_RM).Dan, .Fld(fldId.HIN_SYU_RM).Retu, m_Hinsyu(HinsyuIdx).HIN_SYU_RM)
                        HinsyuBnr = m_Hinsyu(HinsyuIdx).HIN_SYU_BNR
                        SpdComm.SetCellValue_Integer(spd1_Main, PI_FirstRow + .Fld(fldId.HIN_SYU_BNR).Dan, .Fld(fldId.HIN_SYU_BNR).Retu, m_Hinsyu(HinsyuIdx).HIN_SYU_BNR)

                        SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.KOUSEI_SUR).Dan, .Fld(fldId.KOUSEI_SUR).Retu, PI_HinStruct.M60_KOUSEI_SUR)

                        ' No prices are looked up for this code, so TANKA and GENTANKA stay zero.
                        ' A shipped type sets nothing more. A lump-sum rental sets only the end
                        ' date and the period label.
                        Select Case HinsyuBnr
                            Case FKDef.genmHinSyuBnr.Messon

                            ' The dates are handled the same way as in the rental branch of the
                            ' 510 group: a blank period end falls back to StartYmd, and a blank
                            ' date gives empty indexes. The indexes i and j are worked out here,
                            ' but no rental price is read for them.
                            Case FKDef.genmHinSyuBnr.Rent_Ikkatu
                                Dim KikanEndYmd As String = Trim(txtKikanEndYmd.Text)

                                EndYmd = Trim(txtEndYmd.Text)
                                Dim i As Integer
                                Dim j As Integer
                                Dim SetOmoteTanka As String
                                SpdComm.SetCellValue_Date(spd1_Main, PI_FirstRow + .Fld(fldId.MEI_END_YMD).Dan, .Fld(fldId.MEI_END_YMD).Retu, EndYmd)

                                SetOmoteTanka = ""

                                If KikanEndYmd = "" Then
                                    KikanEndYmd = m_KjnDate.StartYmd
                                End If
                                If m_KjnDate.StartYmd.Trim = "" Or KikanEndYmd.Trim = "" Then
                                    i = 0
                                    j = 0
                                    SetOmoteTanka = ""
                                Else
                                    ' As in the 510 branch, a nonzero return leaves the Try block.
                                    ' The rest of the row handling is then skipped, and Finally
                                    ' shows the message.
                                    If GetMatchIdxFromKikanTnkLst(PI_HinStruct.HIN_CD, m_KjnDate.StartYmd, KikanEndYmd, i, j, SetOmoteTanka, Msg, True) <> 0 Then
                                        Exit Try
                                    End If
                                End If

                                ' Only the period label is stored. It stays empty when either date
                                ' was blank.
                                SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.KIKAN).Dan, .Fld(fldId.KIKAN).Retu, SetOmoteTanka)
                        End Select

                    ' Any category code not listed above gets a component quantity of 0. Its
                    ' product type, warehouse and price cells keep the defaults written at the
                    ' start.
                    Case Else
                        SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.KOUSEI_SUR).Dan, .Fld(fldId.KOUSEI_SUR).Retu, Decimal.Zero)
                End Select

            End With

            '各種行操作

            SpdInput_On_Sur(PI_FirstRow, False)
            ' The quantity handling runs first with False, then the editable or locked state of
            ' the record's cells is set again from the values just written.
            SpdSetCellState_OneLine(PI_FirstRow)

            'スプレッドの最終行の場合、行を追加する
            If m_GamenKyoka.RowAdd = True AndAlso PI_FirstRow = spd1_Main.RowCount - m_SpdInfo.DanSuu Then '最後の行を処理

                ' Example of the last-record test: with RowCount 30 and DanSuu 3, the last record
                ' starts at row 27, so only PI_FirstRow = 27 adds a new record. When deleting rows
                ' is allowed, the item code cell of this record is unlocked and made editable
                ' first.
                If m_GamenKyoka.RowDel Then
                    With m_SpdInfo.Fld(fldId.HIN_CD)
                        spd1_Main.Cells(PI_FirstRow + .Dan, .Retu).Locked = False
                        SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Dan, .Retu, True)
                    End With
                End If
                ' The new record is appended at the current RowCount, after the last grid row. The
                ' records are then numbered again so the new one gets its number.
                SpdAddNewRow(spd1_Main.RowCount)
                SpdReNumber()
            End If

            ' Callers that fill many rows in a row can pass False and refresh the totals once at
            ' the end, instead of once for each row.
            If PI_RefreshTotal Then
                Call RefreshTotal(PI_FirstRow)
            End If

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is this routine itself. The warning therefore names this
            ' class and this routine after the exception text.
            Dim st As New StackTrace()
            Dim sf As StackFrame
            sf = st.GetFrame(0)
            Msg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name
        Finally
            ' The Finally block shows any text left in Msg, both after an exception and after an
            ' early exit. When no message was set, nothing is shown.
            If Msg <> "" Then
                MessageBox.Show(Msg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
    End Sub

End Class
