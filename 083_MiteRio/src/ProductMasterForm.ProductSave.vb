' Gathers product master changes from either the list sheet or the detail fields and writes them
' to the database as one unit. The form field m_curTaisyo picks the source. KousinHin builds a
' list of records, each marked as an add, update or delete, logs one operation line per record,
' then hands the list to HinWriteList. HinWriteList opens a transaction on _productData.m_Com01,
' applies the records in list order through FncInsert, FncUpdate or FncDelete, and commits only if
' every call returns 0. On any failure it rolls back, and KousinHin shows the error text in a
' warning box.
Option Explicit On

Imports FarPoint.Win.Spread.CellType
Imports System.Drawing.Printing

Partial Public Class ProductMasterForm
    Inherits FRM_COM01_001

#Region "更新処理"

    ''' <summary>
    ''' Returns 0 when the write succeeded or there was nothing to write, and -255 otherwise. The
    ''' result is preset to -255, so every early exit and every exception counts as a failure.
    ''' </summary>
    Private Function KousinHin() As Integer

        ' Shared error text. It is filled either by HinWriteList or by the Catch block, and the
        ' Finally block shows it whenever it is not empty, so a successful run shows no message.
        Dim strErrMsg As String = ""

        Dim lngRow As Integer

        ' Records to write, in sheet row order for the list, or a single record for the detail
        ' view; HinWriteList applies them in this order.
        Dim typWriteData As New List(Of CLS_M52_Hin.gtypHin)
        Dim typHin As CLS_M52_Hin.gtypHin = Nothing

        KousinHin = -255

        Try

            ' Only the list and detail targets add anything; for any other m_curTaisyo value the
            ' list stays empty and HinWriteList returns 0 without opening a transaction.
            Select Case m_curTaisyo

                Case enmTaisyo.Itiran

                    With spdMaster.ActiveSheet

                        ' The last sheet row is never read; only rows 0 to RowCount-2 are turned
                        ' into records.
                        For lngRow = 0 To .RowCount - 2

                            ' Resets the record for each row so that values and the update flag
                            ' from the previous row do not carry over; a row left with KousinSiji
                            ' 0 is skipped below.
                            typHin.Initialize(False)

                            ' An empty m_trkCol cell marks a row not yet stored. Such a row
                            ' becomes an add unless its delete box is ticked, so a new row that is
                            ' also marked deleted is simply dropped.
                            If .Cells(lngRow, m_trkCol).Text = "" Then

                                If Not CBool(.Cells(lngRow, m_delCol).Value) Then
                                    typHin.KousinSiji = MstDef.defKousin.Add
                                End If

                            Else

                                ' For a stored row, the delete tick wins over any edit. Otherwise
                                ' the row is written only when its change column holds 1. Example:
                                ' a stored row with delete unticked and change column 1 becomes
                                ' Upd, while the same row with change column 0 is left out.
                                If CBool(.Cells(lngRow, m_delCol).Value) Then

                                    typHin.KousinSiji = MstDef.defKousin.Del

                                Else

                                    If CInt(.Cells(lngRow, m_chgCol).Value) = 1 Then
                                        typHin.KousinSiji = MstDef.defKousin.Upd
                                    End If

                                End If

                            End If

                            If typHin.KousinSiji <> 0 Then

                                ' Deletes carry only the product code; the field reads below are
                                ' done only for adds and updates.
                                typHin.CD = .Cells(lngRow, 3).Text                  '商品コード

                                ' Sheet columns are read by fixed index and not in column order
                                ' (for example 16 and 17 come after 18 and 19). Columns 9, 11, 13
                                ' and 15 are not read, so inserting or moving a sheet column means
                                ' renumbering these reads.
                                If typHin.KousinSiji = MstDef.defKousin.Add Or typHin.KousinSiji = MstDef.defKousin.Upd Then
                                    '商品名（一覧セル）
                                    typHin.NM1 = .Cells(lngRow, 4).Text             '商品名１
                                    typHin.NM2 = .Cells(lngRow, 5).Text             '商品名２
                                    typHin.KM = .Cells(lngRow, 6).Text              'かな名
                                    typHin.RM = .Cells(lngRow, 7).Text              '略名
                                    '商品種類コード
                                    typHin.HIN_SYU_CD = .Cells(lngRow, 8).Text    '商品種類コード

                                    typHin.HIN_BNR_CD1 = .Cells(lngRow, 10).Text    '商品分類コード1
                                    typHin.HIN_BNR_CD2 = .Cells(lngRow, 12).Text    '商品分類コード2
                                    typHin.HIN_BNR_CD3 = .Cells(lngRow, 14).Text    '商品分類コード3
                                    typHin.GAZO_PATH = .Cells(lngRow, 18).Text          '画像保存先
                                    typHin.COMMENT = .Cells(lngRow, 19).Text            'コメント
                                    typHin.TANI_NM = .Cells(lngRow, 16).Text        '単位名
                                    typHin.TANI_JUR = .Cells(lngRow, 17).Value          '単位重量
                                    typHin.HIN_KBN1 = .Cells(lngRow, 20).Text            '商品区分1
                                    typHin.HIN_KBN2 = .Cells(lngRow, 21).Text            '商品区分2
                                    typHin.HIN_KBN3 = .Cells(lngRow, 22).Text            '商品区分3
                                    typHin.HIN_KBN4 = .Cells(lngRow, 23).Text            '商品区分4
                                    typHin.HIN_KBN5 = .Cells(lngRow, 24).Text            '商品区分5
                                    typHin.JIGYOU_CD = .Cells(lngRow, 25).Text           '事業CD


                                    '商品管理（一覧セル）
                                    typHin.HAN_BNR_FL = .Cells(lngRow, 27).Value
                                    ' Checkbox and numeric cells are taken through Value and text
                                    ' cells through Text, so the record gets the cell's typed
                                    ' value instead of its formatted display.
                                    typHin.ZAIKO_YOUHI = .Cells(lngRow, 29).Value   '在庫要否
                                    typHin.TUISEKI_FL = .Cells(lngRow, 32).Value  'ロット管理要否
                                    typHin.KAZEI_URICD = .Cells(lngRow, 42).Text    '課税売上区分
                                    typHin.KAZEI_SIRCD = .Cells(lngRow, 44).Text     '課税仕入区分
                                    typHin.HIRI_SUR = .Cells(lngRow, 46).Value          '日割数
                                    typHin.LEAD_TIME = .Cells(lngRow, 47).Value         'リードタイム
                                    ' 発注ロット数 has no list column, so a stored row keeps the value it was read with
                                    ' (row i of the sheet holds m_hinData(i)).
                                    If typHin.KousinSiji = MstDef.defKousin.Upd Then typHin.HATU_LOTTO = m_hinData(lngRow).HATU_LOTTO
                                    typHin.KNG_HSU_FL = .Cells(lngRow, 34).Value
                                    typHin.KAKERITU_YOUHI = .Cells(lngRow, 36).Value '掛け率区分
                                    typHin.TANA_HOU = .Cells(lngRow, 40).Value      '棚卸方法
                                    typHin.GENKA_HOU = .Cells(lngRow, 38).Value     '原価方法
                                    ' IIf turns the checkbox cell value into 1 when ticked and 0
                                    ' otherwise. The same pattern is used for the sub-account
                                    ' flags below, which all read column 52.
                                    typHin.SYOKEIHI_FL = IIf(.Cells(lngRow, 48).Value, 1, 0)

                                    typHin.BUGYO_KARI_KMK = .Cells(lngRow, 49).Text
                                    typHin.DAIJIN_KARI_KMK = .Cells(lngRow, 50).Text
                                    typHin.YAYOI_KARI_KMK = .Cells(lngRow, 51).Text
                                    typHin.BUGYO_KARI_HJO_FL = IIf(.Cells(lngRow, 52).Value, 1, 0)
                                    typHin.DAIJIN_KARI_HJO_FL = IIf(.Cells(lngRow, 52).Value, 1, 0)
                                    typHin.YAYOI_KARI_HJO_FL = IIf(.Cells(lngRow, 52).Value, 1, 0)
                                    typHin.BUGYO_KARI_HJO = .Cells(lngRow, 53).Text
                                    typHin.DAIJIN_KARI_HJO = .Cells(lngRow, 54).Text
                                    typHin.YAYOI_KARI_HJO = .Cells(lngRow, 55).Text

                                    '仕入先コード
                                    typHin.TOKSK_CD = .Cells(lngRow, 56).Text
                                    typHin.SIRSK_CD = .Cells(lngRow, 58).Text       '仕入先コード


                                    '取得年度・取得金額・耐用年数
                                    typHin.SYUTOKU_YMD = .Cells(lngRow, 60).Text.Trim.Replace("/", "")
                                    ' The acquisition date read just above is stored without
                                    ' separators or spaces, so a cell showing yyyy/MM/dd is saved
                                    ' as yyyyMMdd. The amount, useful life and the price columns
                                    ' that follow are taken as raw cell values.
                                    typHin.SYUTOKU_KIN = .Cells(lngRow, 61).Value
                                    typHin.TAIYO_NENSU = .Cells(lngRow, 62).Value

                                    typHin.HGEN_TNK_NUKI = .Cells(lngRow, 63).Value
                                    typHin.HURI_TNK_NUKI = .Cells(lngRow, 64).Value
                                    typHin.HURI_TNK_KOMI = .Cells(lngRow, 65).Value
                                    typHin.URI_TNK1_NUKI = .Cells(lngRow, 66).Value     '売上単価1
                                    typHin.URI_TNK1_KOMI = .Cells(lngRow, 67).Value     '売上単価1
                                    typHin.URI_TNK2_NUKI = .Cells(lngRow, 68).Value     '売上単価2
                                    typHin.URI_TNK2_KOMI = .Cells(lngRow, 69).Value     '売上単価2
                                    typHin.URI_TNK3_NUKI = .Cells(lngRow, 70).Value     '売上単価3
                                    typHin.URI_TNK3_KOMI = .Cells(lngRow, 71).Value     '売上単価3
                                    typHin.URI_TNK4_NUKI = .Cells(lngRow, 72).Value     '売上単価4
                                    typHin.URI_TNK4_KOMI = .Cells(lngRow, 73).Value     '売上単価4
                                    typHin.HSIR_TNK_NUKI = .Cells(lngRow, 74).Value
                                    typHin.HSIR_TNK_KOMI = .Cells(lngRow, 75).Value
                                    typHin.HGEN_TNK_NUKI_RENT = .Cells(lngRow, 76).Value
                                    typHin.HURI_TNK_NUKI_RENT = .Cells(lngRow, 77).Value
                                    typHin.HURI_TNK_KOMI_RENT = .Cells(lngRow, 78).Value
                                    typHin.URI_TNK1_NUKI_RENT = .Cells(lngRow, 79).Value    '売上単価1
                                    typHin.URI_TNK1_KOMI_RENT = .Cells(lngRow, 80).Value    '売上単価1
                                    typHin.URI_TNK2_NUKI_RENT = .Cells(lngRow, 81).Value    '売上単価2
                                    typHin.URI_TNK2_KOMI_RENT = .Cells(lngRow, 82).Value    '売上単価2
                                    typHin.URI_TNK3_NUKI_RENT = .Cells(lngRow, 83).Value    '売上単価3
                                    typHin.URI_TNK3_KOMI_RENT = .Cells(lngRow, 84).Value    '売上単価3
                                    typHin.URI_TNK4_NUKI_RENT = .Cells(lngRow, 85).Value    '売上単価4
                                    typHin.URI_TNK4_KOMI_RENT = .Cells(lngRow, 86).Value    '売上単価4
                                    typHin.HSIR_TNK_NUKI_RENT = .Cells(lngRow, 87).Value
                                    typHin.HSIR_TNK_KOMI_RENT = .Cells(lngRow, 88).Value

                                    typHin.MESSON_TNK_NUKI = .Cells(lngRow, 89).Value
                                    typHin.MESSON_TNK_KOMI = .Cells(lngRow, 90).Value
                                    typHin.ZAIKO_TNK_NUKI = .Cells(lngRow, 91).Value

                                    '備考
                                    typHin.BIKOU = .Cells(lngRow, 94).Text
                                    typHin.BIKOU2 = .Cells(lngRow, 95).Text          '備考
                                    typHin.BIKOU3 = .Cells(lngRow, 96).Text          '備考

                                    '使用区分
                                    typHin.SIYO_KBN = .Cells(lngRow, 92).Value
                                    ' The login user is stamped on every added or updated row.
                                    ' CNTER is the count column read back from the sheet and
                                    ' handed on to the update.
                                    typHin.INPMAN = FK01.gstrInpMan
                                    typHin.CNTER = .Cells(lngRow, 100).Value
                                End If

                                ' The log line is written before the database write, so a row is
                                ' logged even if HinWriteList later fails and rolls back.
                                Select Case typHin.KousinSiji
                                    Case MstDef.defKousin.Del
                                        FK01.FK01_WriteOpeLog("登録", "削除, 商品コード: " & typHin.CD)
                                    Case MstDef.defKousin.Upd
                                        FK01.FK01_WriteOpeLog("登録", "更新, 商品コード: " & typHin.CD)
                                    Case MstDef.defKousin.Add
                                        FK01.FK01_WriteOpeLog("登録", "追加, 商品コード: " & typHin.CD)
                                End Select

                                ' Only rows with a non-zero KousinSiji reach the write list.
                                typWriteData.Add(typHin)
                            End If

                        Next lngRow

                    End With

                ' The detail view always yields exactly one record. The mode label decides between
                ' add ("新規") and update; deletes never come from this view.
                Case enmTaisyo.Detail

                    typHin.Initialize(False)

                    If lblMode.Text = "新規" Then
                        typHin.KousinSiji = MstDef.defKousin.Add
                    Else
                        typHin.KousinSiji = MstDef.defKousin.Upd
                    End If

                    ' The code is taken as typed. The name fields are trimmed, but the
                    ' classification codes and category texts are not.
                    typHin.CD = txtCd.Text
                    '商品名
                    typHin.NM1 = Trim(txtNm1.Text)              '商品名１
                    typHin.NM2 = Trim(txtNm2.Text)              '商品名２
                    typHin.KM = Trim(Account.Text)                'かな名
                    typHin.RM = Trim(txtRm.Text)                '略名
                    '商品種類コード
                    typHin.HIN_SYU_CD = cboHinSyuCd.SelectedItem.Tag    '商品種類コード

                    typHin.HIN_BNR_CD1 = txtHinBnrCd1.Text      '商品分類コード1
                    typHin.HIN_BNR_CD2 = txtHinBnrCd2.Text      '商品分類コード2
                    typHin.HIN_BNR_CD3 = txtHinBnrCd3.Text      '商品分類コード3

                    typHin.TANI_NM = Trim(cboTaniNm.Text)       '単位名
                    typHin.GAZO_PATH = Trim(txtGazoPath.Text)          '画像保存先
                    typHin.COMMENT = Trim(txtComment.Text)            'コメント
                    typHin.JIGYOU_CD = BusinessCombo.SelectedItem.Tag   '事業CD


                    ' Combo boxes supply the stored code from the selected item's Tag, not from
                    ' their display text.
                    typHin.HAN_BNR_FL = cboHanBnrFl.SelectedItem.Tag
                    typHin.ZAIKO_YOUHI = cboZaikoYouhi.SelectedItem.Tag   '在庫要否
                    typHin.TUISEKI_FL = cboTuisekiFl.SelectedItem.Tag  'ロット管理要否
                    typHin.KAZEI_URICD = cboKazeiUricd.SelectedItem.Tag '課税売上区分
                    typHin.KAZEI_SIRCD = cboKazeiSircd.SelectedItem.Tag     '課税仕入区分
                    typHin.HIN_KBN1 = txtHinKbn1.Text            '商品区分名
                    typHin.HIN_KBN2 = txtHinKbn2.Text            '商品区分名
                    typHin.HIN_KBN3 = txtHinKbn3.Text            '商品区分名
                    typHin.HIN_KBN4 = txtHinKbn4.Text            '商品区分名
                    typHin.HIN_KBN5 = txtHinKbn5.Text            '商品区分名

                    typHin.TANI_JUR = txtTaniJur.Value        '単位重量
                    typHin.HIRI_SUR = txtHiriSur.Value          '日割数
                    ' CInt rounds and throws on values it cannot convert; that exception lands in
                    ' the Catch below and is shown as a message.
                    typHin.HATU_LOTTO = CInt(txtHatuLotto.Value)          '発注ロット数
                    typHin.LEAD_TIME = CInt(txtLeadTime.Value)         'リードタイム
                    typHin.KNG_HSU_FL = cboKngHsuFl.SelectedItem.Tag
                    typHin.KAKERITU_YOUHI = cboKakerituYouhi.SelectedItem.Tag '掛け率区分
                    typHin.TANA_HOU = cboTanaHou.SelectedItem.Tag      '棚卸方法
                    typHin.GENKA_HOU = cboGenkaHou.SelectedItem.Tag     '原価方法
                    typHin.SYOKEIHI_FL = IIf(ExpenseFlagCheck.Checked = True, 1, 0)

                    ' One checkbox, chkKariHjoFl, sets the sub-account flag for all three
                    ' accounting entries.
                    typHin.BUGYO_KARI_KMK = DeptDebitAccount.Text
                    typHin.BUGYO_KARI_KMK = DeptDebitAccount.Text
                    typHin.DAIJIN_KARI_KMK = txtDaijinKariKmk.Text
                    typHin.DAIJIN_KARI_KMK = txtDaijinKariKmk.Text
                    typHin.YAYOI_KARI_KMK = YayoiDebitAccount.Text
                    typHin.BUGYO_KARI_HJO_FL = IIf(chkKariHjoFl.Checked = True, 1, 0)
                    typHin.BUGYO_KARI_HJO_FL = IIf(chkKariHjoFl.Checked = True, 1, 0)
                    typHin.DAIJIN_KARI_HJO_FL = IIf(chkKariHjoFl.Checked = True, 1, 0)
                    typHin.DAIJIN_KARI_HJO_FL = IIf(chkKariHjoFl.Checked = True, 1, 0)
                    typHin.YAYOI_KARI_HJO_FL = IIf(chkKariHjoFl.Checked = True, 1, 0)
                    typHin.BUGYO_KARI_HJO = DeptDebitSubsidiary.Text
                    typHin.BUGYO_KARI_HJO = DeptDebitSubsidiary.Text
                    typHin.DAIJIN_KARI_HJO = ExecDebitSubsidiary.Text
                    typHin.DAIJIN_KARI_HJO = ExecDebitSubsidiary.Text
                    typHin.YAYOI_KARI_HJO = YayoiDebitSubsidiary.Text

                    '取得年度・取得金額・耐用年数
                    typHin.TOKSK_CD = txtTokskCd.Text
                    typHin.SIRSK_CD = txtSirskCd.Text       '仕入先コード
                    ' Unlike the list path, the detail date text is stored as typed, without
                    ' removing slashes.
                    typHin.SYUTOKU_YMD = txtSyutokuYmd.Text
                    typHin.SYUTOKU_KIN = txtSyutokuKin.Value
                    typHin.TAIYO_NENSU = CInt(txtTaiyoNensu.Value)

                    typHin.HGEN_TNK_NUKI = txtHgenTnkNuki.Value
                    typHin.HURI_TNK_NUKI = txtHuriTnkNuki.Value
                    typHin.HURI_TNK_KOMI = txtHuriTnkKomi.Value
                    typHin.URI_TNK1_NUKI = txtUriTnk1_Nuki.Value     '売上単価1
                    typHin.URI_TNK1_KOMI = txtUriTnk1_Komi.Value     '売上単価1
                    typHin.URI_TNK2_NUKI = txtUriTnk2_Nuki.Value     '売上単価2
                    typHin.URI_TNK2_KOMI = txtUriTnk2_Komi.Value     '売上単価2
                    typHin.URI_TNK3_NUKI = txtUriTnk3_Nuki.Value     '売上単価3
                    typHin.URI_TNK3_KOMI = txtUriTnk3_Komi.Value     '売上単価3
                    typHin.URI_TNK4_NUKI = txtUriTnk4_Nuki.Value     '売上単価4
                    typHin.URI_TNK4_KOMI = txtUriTnk4_Komi.Value     '売上単価4
                    typHin.HSIR_TNK_NUKI = ReturnTankExcludedBox.Value
                    typHin.HSIR_TNK_KOMI = txtHsirTnkKomi.Value
                    typHin.HGEN_TNK_NUKI_RENT = txtHgenTnkNukiRent.Value
                    typHin.HURI_TNK_NUKI_RENT = txtHuriTnkNukiRent.Value
                    typHin.HURI_TNK_KOMI_RENT = txtHuriTnkKomiRent.Value
                    typHin.URI_TNK1_NUKI_RENT = txtUriTnk1_NukiRent.Value    '売上単価1
                    typHin.URI_TNK1_KOMI_RENT = txtUriTnk1_KomiRent.Value    '売上単価1
                    typHin.URI_TNK2_NUKI_RENT = txtUriTnk2_NukiRent.Value    '売上単価2
                    typHin.URI_TNK2_KOMI_RENT = txtUriTnk2_KomiRent.Value    '売上単価2
                    typHin.URI_TNK3_NUKI_RENT = txtUriTnk3_NukiRent.Value    '売上単価3
                    typHin.URI_TNK3_KOMI_RENT = txtUriTnk3_KomiRent.Value    '売上単価3
                    typHin.URI_TNK4_NUKI_RENT = txtUriTnk4_NukiRent.Value    '売上単価4
                    typHin.URI_TNK4_KOMI_RENT = txtUriTnk4_KomiRent.Value   '売上単価4
                    typHin.HSIR_TNK_NUKI_RENT = txtHsirTnkNukiRent.Value
                    typHin.HSIR_TNK_KOMI_RENT = txtHsirTnkKomiRent.Value
                    typHin.MESSON_TNK_NUKI = txtMessonTnkNuki.Value
                    typHin.MESSON_TNK_KOMI = txtMessonTnkKomi.Value
                    typHin.ZAIKO_TNK_NUKI = txtZaikoTnkNuki.Value     '在庫単価

                    '備考
                    typHin.BIKOU = txtBikou.Text     '備考
                    typHin.BIKOU2 = txtBikou2.Text     '備考
                    typHin.BIKOU3 = txtBikou3.Text     '備考

                    ' The radio pair maps to the in-use and not-in-use values of
                    ' FKDef.genmSiyoKbn.
                    If InUseOnRadio.Checked = True Then
                        typHin.SIYO_KBN = FKDef.genmSiyoKbn.SiyoOn      '使用区分
                    Else
                        typHin.SIYO_KBN = FKDef.genmSiyoKbn.SiyoOff     '使用区分
                    End If

                    typHin.INPMAN = FK01.gstrInpMan 'ログインユーザー
                    ' The counter label shows the count followed by "回"; removing that suffix lets
                    ' CInt parse the number, so "3回" becomes 3. Any other text in the label makes
                    ' CInt throw.
                    typHin.CNTER = CInt(Replace(lblCnter.Text, "回", ""))

                    Select Case typHin.KousinSiji
                        Case MstDef.defKousin.Add
                            FK01.FK01_WriteOpeLog("追加", "商品コード: " & typHin.CD)
                        Case MstDef.defKousin.Upd
                            FK01.FK01_WriteOpeLog("修正", "商品コード: " & typHin.CD)
                    End Select

                    typWriteData.Add(typHin)

            End Select


            ' A negative result leaves KousinHin at -255. In that case strErrMsg already holds
            ' HinWriteList's message, which the Finally block shows.
            If HinWriteList(typWriteData, strErrMsg) < 0 Then Exit Function

            KousinHin = 0

        Catch ex As Exception

            ' A new StackTrace taken here has the current method as frame 0. The message therefore
            ' names this class and KousinHin, not the place deeper down where the exception was
            ' thrown.
            Dim objStackTrace As New StackTrace()
            Dim objStackFrame As StackFrame = objStackTrace.GetFrame(0)

            strErrMsg = ex.Message & ControlChars.CrLf _
                        & ControlChars.CrLf _
                        & objStackFrame.GetMethod.ReflectedType.ToString() & ControlChars.CrLf _
                        & objStackFrame.GetMethod.Name

        Finally

            ' Runs on success, on early exit and after the Catch alike; only a non-empty message
            ' triggers the box.
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "商品登録", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If

        End Try

    End Function

    ''' <summary>
    ''' Applies every record in PI_WriteData inside one transaction and returns 0 on commit or when
    ''' there is nothing to do. It returns -255 on any failure, with PO_ErrMsg available to the
    ''' caller. The list itself is only read.
    ''' </summary>
    Private Function HinWriteList(ByRef PI_WriteData As List(Of CLS_M52_Hin.gtypHin), _
                                    ByRef PO_ErrMsg As String) As Integer

        Dim boolTran As Boolean

        Dim lngRow As Integer


        Dim i As Integer

        Dim typHin As CLS_M52_Hin.gtypHin

        ' Preset to failure. The Finally block uses this value together with boolTran to decide
        ' whether to roll back, so it must stay -255 until the commit has succeeded.
        HinWriteList = -255

        Try

            PO_ErrMsg = ""

            ' A missing or empty list counts as success and never opens a transaction, so there is
            ' nothing to roll back.
            If PI_WriteData Is Nothing Then
                HinWriteList = 0
                Exit Function
            ElseIf PI_WriteData.Count = 0 Then
                HinWriteList = 0
                Exit Function
            End If

            ' A failed start returns -255 with boolTran still False, so the Finally block does not
            ' attempt a rollback.
            If _productData.m_Com01.BeginTrans() <> 0 Then
                PO_ErrMsg = "トランザクションの開始に失敗しました。"
                Exit Function
            End If
            ' Set right after the transaction opens. From here until the commit, any exit lets the
            ' Finally block roll back.
            boolTran = True

            For lngRow = 0 To PI_WriteData.Count - 1

                typHin = PI_WriteData(lngRow)

                ' Records are applied strictly in list order. Entries whose KousinSiji is not Del,
                ' Add or Upd match no case and are passed over.
                Select Case typHin.KousinSiji

                    Case MstDef.defKousin.Del

                        ' Any non-zero return stops the loop immediately, and the Finally block
                        ' then rolls back every earlier row. Example: with three records where the
                        ' second insert fails, the first write is undone, the third is never
                        ' tried, and the result is -255.
                        i = _productData.FncDelete(typHin.CD, False, PO_ErrMsg)
                        If i <> 0 Then Exit Function

                    Case MstDef.defKousin.Add

                        i = _productData.FncInsert(typHin, False, PO_ErrMsg)
                        If i <> 0 Then Exit Function

                    Case MstDef.defKousin.Upd

                        i = _productData.FncUpdate(typHin, False, PO_ErrMsg)
                        If i <> 0 Then Exit Function

                End Select
            Next lngRow

            ' The result turns 0 only after Commit returns. If Commit throws, boolTran is still
            ' True and the result still -255, so the Finally block attempts a rollback.
            _productData.m_Com01.Commit()
            boolTran = False

            HinWriteList = 0

        Catch ex As Exception

            ' Frame 0 of a fresh StackTrace is this method, so the message names HinWriteList
            ' rather than the data-layer method that threw.
            Dim objStackTrace As New StackTrace()
            Dim objStackFrame As StackFrame = objStackTrace.GetFrame(0)

            PO_ErrMsg = ex.Message & ControlChars.CrLf _
                        & ControlChars.CrLf _
                        & objStackFrame.GetMethod.ReflectedType.ToString() & ControlChars.CrLf _
                        & objStackFrame.GetMethod.Name

        Finally

            ' The rollback happens only while a transaction is open and the result is not success.
            ' This covers an early Exit Function from the loop, an exception during a write, and
            ' an exception from Commit. After a successful commit, boolTran is False and nothing
            ' is undone.
            If HinWriteList <> 0 And boolTran = True Then
                _productData.m_Com01.RollBack()
                boolTran = False
            End If

        End Try

    End Function

#End Region

End Class
