Option Explicit On

Imports System.Windows.Forms
Imports GrapeCity.Win.Editors

Partial Public Class FRM_M42_001
    Inherits FRM_COM01_001

#Region "メソッド定義"

    ''' <summary>
    ''' 行を追加
    ''' </summary>
    Private Function SpdAddRow() As Integer
        Dim msg As String = ""
        Dim ret As Integer = -255
        Dim typBlnk As CLS_M42_Sirsk.gtypSirsk = Nothing                                '空白セットに利用

        Try
            ' Without add permission the method returns 0 and adds no row. A caller cannot tell
            ' this case from a successful add by the return value.
            If m_kengenAdd = False Then
                ret = 0
                Exit Try
            End If

            With spdMaster.ActiveSheet
                ' Adding at RowCount appends the row at the end, so RowCount - 1 is the index of
                ' the new row.
                .AddRows(.RowCount, 1)
                Dim row As Integer = .RowCount - 1

                'スタイルを設定
                .Cells(row, COL_DEL).StyleName = C_STYLENAME_DELCHK
                ' This sets the text style on every column from COL_CD to the last one. It must
                ' come before the per-column lines below, because those lines override it with
                ' integer or right-aligned text styles. Reversing the order would reset them to
                ' plain text.
                .Cells(row, COL_CD, row, .ColumnCount - 1).StyleName = C_STYLENAME_TEXT
                .Cells(row, 61).StyleName = C_STYLENAME_INTEGER
                .Cells(row, 53).StyleName = C_STYLENAME_INTEGER
                .Cells(row, 56).StyleName = C_STYLENAME_INTEGER
                .Cells(row, 87).StyleName = C_STYLENAME_INTEGER
                .Cells(row, 91).StyleName = C_STYLENAME_INTEGER
                .Cells(row, 95).StyleName = C_STYLENAME_INTEGER
                .Cells(row, 68).StyleName = C_STYLENAME_TEXT_RIGHT
                .Cells(row, 67).StyleName = C_STYLENAME_TEXT_RIGHT


                '仕入先登録の場合の項目の初期表示を設定
                .Cells(row, 23).Text = cboItiranJigyou.SelectedItem.Tag.ToString
                ' Column 23 on the line above takes the office code from the Tag of the selected
                ' list item, and this column takes its text. If no office is selected,
                ' SelectedItem is Nothing, and the exception ends in the message box with -255.
                .Cells(row, COL_JIGYOU_NM).Text = cboItiranJigyou.SelectedItem.Text

                '仕入先分類１は、入力をクリア
                .Cells(row, COL_SIRSK_BNR_CD).Text = ""
                .Cells(row, COL_SIRSK_BNR_NM).Text = ""

                '種別 = 販売(0)
                Dim strVal As String = 0
                ' strVal is a String that is given integer literals. Option Strict is not set, so
                ' 0 becomes "0", and the cells hold the text "0", "1" or "2".
                .Cells(row, 29).Text = strVal
                ' Each setting is stored as a code in one column and its display name in another,
                ' both taken from the same strVal through GetValListNm. To change a default,
                ' change strVal so that the pair stays consistent.
                .Cells(row, COL_SIRSK_SYUBETU_NM).Text = GetValListNm(MDL_M42_Main.m_listSirskSyubetu, strVal)

                '仕入先利用区分
                strVal = 1
                .Cells(row, 33).Text = strVal
                .Cells(row, 34).Text = GetValListNm(MDL_M42_Main.m_listSihSiyoKbn, strVal)


                '新規登録の場合は、支払先依存の項目の初期表示を設定（自分が支払先)
                .Cells(row, 36).Text = 0

                '締日 = 末日（99)※初期表示、支払先依存の項目
                .Cells(row, 40).Text = "99"

                '締形式 = リスト選択（変更・確認） ※初期表示、支払先依存の項目
                .Cells(row, COL_SIMETYPE_SELECT).Text = CreateSimeTypeString(row)

                '支払先依存の項目の初期表示を設定

                '税処理区分（本体）
                strVal = 0
                .Cells(row, 43).Text = strVal
                .Cells(row, COL_TAX_PROC_FL_NM).Text = GetValListNm(MDL_M42_Main.m_listTaxProcFl, strVal)

                '現掛区分
                strVal = 1
                .Cells(row, 45).Text = strVal
                .Cells(row, COL_GENKAKE_FL_NM).Text = GetValListNm(MDL_M42_Main.m_listGenkakeFl, strVal)

                '消費税端数区分
                strVal = 0
                .Cells(row, 47).Text = strVal
                .Cells(row, COL_TAX_HSU_FL_NM).Text = GetValListNm(MDL_M42_Main.m_listTaxHsuFl, strVal)

                '請求金額端数区分
                strVal = 0
                .Cells(row, 49).Text = strVal
                .Cells(row, COL_KNG_HSU_FL_NM).Text = GetValListNm(MDL_M42_Main.m_listKngHsuFL, strVal)

                '明細単価種類
                strVal = 1
                .Cells(row, 51).Text = strVal
                .Cells(row, COL_TEXT_TKA_SYURUI_NM).Text = GetValListNm(MDL_M42_Main.m_listTkaSyurui, strVal)

                '----仕入時種別価格のデフォルト=100----
                .Cells(row, COL_NUM_TKA_KAKE_RATE).Value = 100
                '----リース単価種類のデフォルト1に----
                strVal = 1
                .Cells(row, 54).Text = strVal
                .Cells(row, COL_TEXT_TKA_SYURUI_RENT_NM).Text = GetValListNm(MDL_M42_Main.m_listTkaSyuruiRent, strVal)

                '----リース時種別価格のデフォルト=100----
                .Cells(row, COL_NUM_TKA_KAKE_RATE_RENT).Value = 100

                '注文書印刷指定
                strVal = 1
                .Cells(row, 57).Text = strVal
                .Cells(row, COL_CMB_CHU_PRN_FL_NM).Text = GetValListNm(MDL_M42_Main.m_listChuPrnFl, strVal)

                '手数料負担区分
                strVal = 1
                .Cells(row, 59).Text = strVal
                .Cells(row, COL_CMB_TESUURYO_FL_NM).Text = GetValListNm(MDL_M42_Main.m_listTesuuryoFl, strVal)

                '手形サイト
                .Cells(row, COL_NUM_TEGATA_SITE).Value = 0

                '使用区分
                strVal = 1
                .Cells(row, COL_SIYOU_KBN).Text = strVal
                .Cells(row, COL_SIYOU_KBN_NM).Text = GetValListNm(MDL_M42_Main.m_listSiyoKbn, strVal)

                'FB作成区分
                strVal = 0
                .Cells(row, COL_FB_FL).Text = strVal
                .Cells(row, COL_FB_FL_NM).Text = GetValListNm(MDL_M42_Main.m_listFbFl, strVal)

                '自社口座との関係
                strVal = 2
                .Cells(row, COL_FB_TAKO_FL).Text = strVal
                .Cells(row, COL_FB_TAKO_FL_NM).Text = GetValListNm(MDL_M42_Main.m_listFbTakoFl, strVal)

                'FB手数料計算区分
                strVal = 0
                .Cells(row, COL_FB_TESURYO_FL).Text = strVal
                .Cells(row, COL_FB_TESURYO_FL_NM).Text = GetValListNm(MDL_M42_Main.m_listFbTesuryoFl, strVal)

                'FB振込方法
                strVal = 0
                .Cells(row, COL_FB_FURIHOU_FL).Text = strVal
                .Cells(row, COL_FB_FURIHOU_FL_NM).Text = GetValListNm(MDL_M42_Main.m_listFbFuriHouFl, strVal)

                'FB口座種別
                strVal = 2
                .Cells(row, COL_FB_KOZA_SYU).Text = strVal
                .Cells(row, COL_FB_KOZA_SYU_NM).Text = GetValListNm(MDL_M42_Main.m_listFbKozaSyu, strVal)

                'FB手数料
                .Cells(row, COL_FB_TESURYO).Value = 0

                '支払締切日
                .Cells(row, COL_SIME_YMD).Text = CreateSeiqSimString("", 0)

                '更新回数
                .Cells(row, COL_UPD_CNT).Text = "0"

                ' Runs after the defaults above, so Initialize(True) decides the final values of
                ' columns 43, 47 and 49 and their names. Values written to those columns earlier
                ' are replaced here, so a new default for them has to go through Initialize, not
                ' the lines above.
                typBlnk.Initialize(True)
                .Cells(row, COL_KEISYO_NM).Text = typBlnk.KEISYO_NM                   '敬称
                .Cells(row, 43).Text = typBlnk.TAX_PROC_FL           '税処理区分（本体）
                .Cells(row, COL_TAX_PROC_FL_NM).Text = GetValListNm(MDL_M42_Main.m_listTaxProcFl, typBlnk.TAX_PROC_FL)
                .Cells(row, 47).Text = typBlnk.TAX_HSU_FL       '消費税端数区分
                .Cells(row, COL_TAX_HSU_FL_NM).Text = GetValListNm(MDL_M42_Main.m_listTaxHsuFl, typBlnk.TAX_HSU_FL)
                .Cells(row, 49).Text = typBlnk.KNG_HSU_FL           '金額端数区分
                .Cells(row, COL_KNG_HSU_FL_NM).Text = GetValListNm(MDL_M42_Main.m_listKngHsuFL, typBlnk.KNG_HSU_FL)


                '--*-- セルのロック ----
                If SetSpdCellLock(row, row, msg) < 0 Then
                    ' When locking fails, ret stays at -255 and the message that SetSpdCellLock
                    ' put into msg is shown by the Finally block. The row has already been added
                    ' and filled at this point.
                    Exit Try
                End If

            End With

            ' This is reached only when the row was added and its cells were locked without error.
            ret = 0

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is this method, so the message names the form class and
            ' SpdAddRow.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            msg = ex.Message & vbCrLf & vbCrLf & _
                  st.GetMethod.ReflectedType.ToString & vbCrLf & _
                  st.GetMethod.Name

        Finally
            ' Both an exception message and a message returned by SetSpdCellLock reach the user
            ' here. An empty msg means nothing is shown.
            If msg <> "" Then
                MessageBox.Show(msg, "仕入先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        ' 0 means a row was added or adding was not allowed. -255 means locking failed or an
        ' exception was caught. In both failure cases a message box has already been shown.
        Return ret
    End Function

    ''' <summary>
    ''' 選択中のコントロールに対応する説明を表示
    ''' </summary>
    ''' <param name="PI_Row">対象行位置</param>
    ''' <param name="PI_Col">対象列位置</param>
    ''' <remarks></remarks>
    Private Sub ShowSetumei(ByVal PI_Row As Integer, ByVal PI_Col As Integer)

        Dim wkCol As Integer = PI_Col

        Select Case wkCol

            Case COL_DEL
                lblSetumei.Text = "【削除】この行を削除する場合はチェックをつけてください"

            Case COL_CD
                lblSetumei.Text = "【ｺｰﾄﾞ】新規登録時のみ半角英数字記号" & txtCd.MaxLength & "文字まで指定できます。登録後の変更はできません"

            Case COL_NM1
                ' The full-width count is always half of MaxLength, because each full-width
                ' character takes two units. The numbers come live from the editor control, so
                ' changing MaxLength also updates this text.
                lblSetumei.Text = "【名称１】必須入力です。全角" & txtNm1.MaxLength / 2 & "文字、半角" & txtNm1.MaxLength & "文字まで指定できます"

            Case COL_NM2
                lblSetumei.Text = "【名称２】全角" & txtNm2.MaxLength / 2 & "文字、半角" & txtNm2.MaxLength & "文字まで指定できます"

            Case COL_KEISYO_NM
                lblSetumei.Text = "【敬称】全角" & txtKeisyoNm.MaxLength / 2 & "文字、半角" & txtKeisyoNm.MaxLength & "文字まで指定できます"

            Case COL_RM
                lblSetumei.Text = "【略名】必須入力です。全角" & txtRm.MaxLength / 2 & "文字、半角" & txtRm.MaxLength & "文字まで指定できます"

            Case COL_ADR1
                lblSetumei.Text = "【住所１】全角" & txtAdr1.MaxLength / 2 & "文字、半角" & txtAdr1.MaxLength & "文字まで指定できます"

            Case COL_ADR2
                lblSetumei.Text = "【住所２】全角" & txtAdr2.MaxLength / 2 & "文字、半角" & txtAdr2.MaxLength & "文字まで指定できます"

            Case COL_KM
                lblSetumei.Text = "【カナ】全角" & txtKm.MaxLength / 2 & "文字、半角" & txtKm.MaxLength & "文字まで指定できます"

            Case COL_POST_NO
                lblSetumei.Text = "【郵便番号】" & txtPostNo.MaxLength & "文字まで指定できます"

            Case COL_TELNO
                lblSetumei.Text = "【電話番号】" & txtTelno.MaxLength & "文字まで指定できます"

            Case COL_FAXNO
                lblSetumei.Text = "【FAX】" & txtFaxno.MaxLength & "文字まで指定できます"

            Case COL_MAIL
                lblSetumei.Text = "【メール】" & txtMail.MaxLength & "文字まで指定できます"

            Case COL_URL
                lblSetumei.Text = "【URL】" & txtUrl.MaxLength & "文字まで指定できます"

            Case COL_BIKOU
                lblSetumei.Text = "【備考】全角" & txtBikou.MaxLength / 2 & "文字、半角" & txtBikou.MaxLength & "文字まで指定できます"
            Case COL_BIKOU2
                lblSetumei.Text = "【備考】全角" & txtBikou2.MaxLength / 2 & "文字、半角" & txtBikou2.MaxLength & "文字まで指定できます"
            Case COL_BIKOU3
                lblSetumei.Text = "【備考】全角" & txtBikou3.MaxLength / 2 & "文字、半角" & txtBikou3.MaxLength & "文字まで指定できます"


            ' The five category columns share one message that allows a single half-width
            ' character.
            Case COL_SIRSK_KBN1, COL_SIRSK_KBN2, COL_SIRSK_KBN3, COL_SIRSK_KBN4, COL_SIRSK_KBN5
                lblSetumei.Text = "【仕入先区分】半角1文字を指定できます。検索に利用できます"

            Case COL_JIGYOU_NM
                lblSetumei.Text = "【事業所】事業所を指定すると検索の絞込みに利用できます。帳票によっては事業所ごとに出力・集計されます"

            Case COL_SIRSK_BNR_CD, COL_SIRSK_BNR_NM
                lblSetumei.Text = "【仕入先分類】帳票によっては仕入先分類ごとに出力・集計されます。必須項目です。"

            Case COL_EIG_TNT_CD, COL_EIG_TNT_NM
                lblSetumei.Text = "【営業担当】必須入力です。仕入先の主担当者です。帳票によってはこの担当者ごとに出力・集計されます。必須項目です。"

            Case COL_SIRSK_SYUBETU_NM
                lblSetumei.Text = "【仕入先種別】リストから選択してください。支払先依存の項目です。支払先として使用する仕入先のみ設定できます。"

            Case COL_TIKU_CD, COL_TIKU_NM
                lblSetumei.Text = "【地区】帳票によっては地区ごとに出力・集計されます"

            Case COL_SIH_SK_CD
                lblSetumei.Text = "【支払先】必須入力です。残高（買掛/前払/支払）の集計先になります。別仕入先を支払先にする場合は登録済みの仕入先コードを指定してください。"

            Case COL_SIMETYPE_SELECT
                lblSetumei.Text = "【締切形式】締切形式を選択してください。変更、確認する場合はリストの「変更、確認」を選択してください。支払先依存の項目です。支払先として使用する仕入先のみ設定できます。"

            Case COL_TAX_PROC_FL_NM
                lblSetumei.Text = "【税処理区分】リストから選択してください。支払時外税を選択した場合は現掛区分に現金は設定できません"

            Case COL_GENKAKE_FL_NM
                lblSetumei.Text = "【現掛区分】リストから選択してください。税処理区分が支払時外税の場合は現金を登録できません"

            Case COL_TAX_HSU_FL_NM
                lblSetumei.Text = "【税端数区分】消費税の端数処理方法をリストから選択してください"

            Case COL_KNG_HSU_FL_NM
                lblSetumei.Text = "【金額端数区分】金額の端数処理方法をリストから選択してください"

            Case COL_TEXT_TKA_SYURUI_NM
                lblSetumei.Text = "【販売単価種類】仕入(種別=販売)時に商品に登録されているどの単価を採用するか、リストから選択してください"

            Case COL_NUM_TKA_KAKE_RATE
                ' The range shown is read from orgMinValue/orgMaxValue of the rate editor. The
                ' help text follows that control's limits, not the cell's default of 100.
                lblSetumei.Text = "【販売単価掛率】採用単価への掛率を設定します。(種別=販売)" & _
                                  txtTkaKakeRate.orgMinValue & "～" & txtTkaKakeRate.orgMaxValue & "が指定できます"

            Case COL_TEXT_TKA_SYURUI_RENT_NM
                lblSetumei.Text = "【ﾚﾝﾀﾙ単価種類】仕入(種別=ﾚﾝﾀﾙ)時に商品に登録されているどの単価を採用するか、リストから選択してください"

            Case COL_NUM_TKA_KAKE_RATE_RENT
                lblSetumei.Text = "【ﾚﾝﾀﾙ単価掛率】採用単価への掛率を設定します。(種別=ﾚﾝﾀﾙ)" & _
                                  txtTkaKakeRateRent.orgMinValue & "～" & txtTkaKakeRateRent.orgMaxValue & "が指定できます"

            Case COL_CMB_CHU_PRN_FL_NM
                lblSetumei.Text = "【注文書種類】リストから選択してください。"

            Case COL_CMB_TESUURYO_FL_NM
                lblSetumei.Text = "【手数料負担区分】リストから選択してください。"

            Case COL_NUM_TEGATA_SITE
                lblSetumei.Text = "【手形ｻｲﾄ】" & txtTegataSite.orgMinValue & "日～" & txtTegataSite.orgMaxValue & "日が指定できます"

            ' Columns 62/63 and 64/65 are given as literal numbers. The Enter handler also passes
            ' 62 and 64, so if these columns move, both places must change together.
            Case 62, 63
                lblSetumei.Text = "【取引口座】指定した口座が支払入力で初期表示されます"

            Case 64, 65
                lblSetumei.Text = "【相殺得意先】支払入力で相殺指定時に初期表示される得意先です。支払先として使用する仕入先のみ設定できます。"

            Case COL_YAYOI_HJO
                lblSetumei.Text = "【弥生補助】弥生会計に転記する際の補助科目です。支払先依存の項目です。支払先として使用する仕入先のみ設定できます。"

            Case COL_DAIJIN_HJO
                lblSetumei.Text = "【大臣補助】大蔵大臣に転記する際の補助科目です。支払先依存の項目です。支払先として使用する仕入先のみ設定できます。"

            Case COL_BUGYO_TORISK
                lblSetumei.Text = "【奉行取引先】勘定奉行に転記する際の取引先コードです。支払先依存の項目です。支払先として使用する仕入先のみ設定できます。"

            Case COL_SIYOU_KBN, COL_SIYOU_KBN_NM
                lblSetumei.Text = "【使用区分】「仕入停止」は発注・仕入入力時に検索表示されません。「使用しない」にすると全ての伝票入力時や検索時に表示されません。"

            Case COL_FB_FL, COL_FB_FL_NM
                lblSetumei.Text = "【FB作成区分】FB作成する場合はチェックをつけます。"

            Case COL_FB_BANK_CD
                lblSetumei.Text = "【FB取引銀行番号】FB取引銀行番号を入力します。数字" & txtFbBankCd.MaxLength & "桁を指定します。"

            Case COL_FB_BANK_NM
                lblSetumei.Text = "【FB取引銀行名】FB取引銀行名を入力します。全角" & txtFbBankNm.MaxLength / 2 & "文字、半角" & txtFbBankNm.MaxLength & "文字まで指定できます。"

            Case COL_FB_BANK_KN
                ' For the kana fields, half of MaxLength goes through COM07_RoundDecimal with 0
                ' digits and RoundKbn.Down before it is shown. The other fields show MaxLength / 2
                ' directly. VB's / returns a Double, so MaxLength 40 shows 20 full-width and 40
                ' half-width characters.
                lblSetumei.Text = "【FB取引銀行カナ】FB取引銀行カナ名を入力します。全角" & CDec(COM07_RoundDecimal(txtFbBankkn.MaxLength / 2, 0, COM07_RoundKbn.Down, False)) & "文字、半角" & txtFbBankkn.MaxLength & "文字まで指定できます。"

            Case COL_FB_SITEN_CD
                lblSetumei.Text = "【FB取引支店番号】FB取引支店番号を入力します。数字" & txtFbSitenCd.MaxLength & "桁を指定します。"

            Case COL_FB_SITEN_NM
                lblSetumei.Text = "【FB取引支店名】FB取引支店名を入力します。全角" & txtFbSitenNm.MaxLength / 2 & "文字、半角" & txtFbSitenNm.MaxLength & "文字まで指定できます。"

            Case COL_FB_SITEN_KN
                lblSetumei.Text = "【FB取引支店カナ】FB取引支店カナ名を入力します。全角" & CDec(COM07_RoundDecimal(txtFbSitenKn.MaxLength / 2, 0, COM07_RoundKbn.Down, False)) & "文字、半角" & txtFbSitenKn.MaxLength & "文字まで指定できます。"

            Case COL_FB_KOZA_NO
                lblSetumei.Text = "【FB取引口座番号】FB取引口座番号を入力します。数字" & txtFbKozaNo.MaxLength & "桁を指定します。"

            Case COL_FB_KOZA_SYU, COL_FB_KOZA_SYU_NM
                lblSetumei.Text = "【FB取引口座種別】FB取引口座種別をリストから選択してください。"

            Case COL_FB_KOZA_KN
                lblSetumei.Text = "【FB口座名義カナ】FB口座名義カナ名を入力します。全角" & txtFbKozaKn.MaxLength / 2 & "文字、半角" & txtFbKozaKn.MaxLength & "文字まで指定できます。"

            Case COL_FB_TAKO_FL, COL_FB_TAKO_FL_NM
                lblSetumei.Text = "【自社口座との関係】仕入先のFB口座と自社口座との関係をリストから選択してください。支払手数料の算出に利用されます。"

            Case COL_FB_TESURYO_FL, COL_FB_TESURYO_FL_NM
                lblSetumei.Text = "【FB手数料計算区分】手数料負担が「先方」の場合のみ指定できます。リストから選択してください。"

            Case COL_FB_TESURYO
                lblSetumei.Text = "【FB手数料】FB手数料計算区分が「固定」の場合のみ指定できます。"

            Case COL_FB_FURIHOU_FL, COL_FB_FURIHOU_FL_NM
                lblSetumei.Text = "【FB振込方法】FB振込方法ををリストから選択してください。"

            Case COL_SIME_YMD
                lblSetumei.Text = "【最終支払締切日】最終支払締切日です"

            Case COL_CNT_RIYOU
                lblSetumei.Text = "【使用頻度】"

            Case COL_TOUROKU_PG
                lblSetumei.Text = "【登録日時】登録日時です"

            Case COL_UPD_PG
                lblSetumei.Text = "【更新日時】最終更新日時です"

            Case COL_TOUROKU_USR
                lblSetumei.Text = "【入力担当者】このデータを登録した担当者のコードです"

            Case COL_UPD_CNT
                lblSetumei.Text = "【更新回数】更新された回数です"

            ' Any column without its own case clears the label, so help for the previous field
            ' does not stay on screen.
            Case Else
                lblSetumei.Text = ""

        End Select

    End Sub

#End Region


#Region "イベント"

    ''' <summary>
    ''' コントロールにフォーカスが移った時に入力説明を表示
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub txtCd_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles cboKeisyoNm.Enter,
        txtBikou.Enter, txtBikou2.Enter, txtBikou3.Enter,
        cboSiyoKbn.Enter,
         txtSirskKbn1.Enter, txtSirskKbn2.Enter, txtSirskKbn3.Enter, txtSirskKbn4.Enter, txtSirskKbn5.Enter,
         txtSirskBnrCd.Enter,
         cboSirskSyubetu.Enter,
         chkOyaFl.Enter,
         txtSihskCd.Enter,
         radSimeTuki.Enter, radSimeTudo.Enter,
         cboSimeYmd1.Enter, txtKaisyuCdTudo.Enter,
         txtKaisyuCd1.Enter, cboTaxProcFl.Enter, cboGenkakeFl.Enter, cboTaxHsuFl.Enter, cboKngHsuFl.Enter, cboTkaSyurui.Enter, txtTkaKakeRate.Enter,
         cboTkaSyuruiRent.Enter, txtTkaKakeRateRent.Enter, cboChuPrnFl.Enter, cboTesuuryoFl.Enter, txtTegataSite.Enter,
         txtKozaCd.Enter, txtSousaiTokskCd.Enter, txtYayoiHjo.Enter, txtDaijinHjo.Enter, txtBugyoTorisk.Enter,
         chkFbFl.Enter,
         txtFbBankCd.Enter, txtFbBankNm.Enter, txtFbBankkn.Enter,
         txtFbSitenCd.Enter, txtFbSitenNm.Enter, txtFbSitenKn.Enter,
         txtFbKozaNo.Enter,
         cboFbKozaSyu.Enter, txtFbKozaKn.Enter,
         cboFbTakoFl.Enter, cboFbTesuryoFl.Enter, txtFbTesuryo.Enter, cboFbFuriHouFl.Enter

        ' The row argument is always 0, because ShowSetumei picks the text by column only. The
        ' editors below reuse the help text of their grid column.
        If sender Is txtCd Then
            'sql発行とかないので無制御
            ShowSetumei(0, COL_CD)

        ElseIf sender Is txtNm1 Then
            ' Each time a name field gets focus, it is registered so that its IME reading goes
            ' into txtKm as katakana. Whichever name field is being typed in fills the kana field.
            ShowSetumei(0, COL_NM1)
            'かな自動入力
            ImeComp.SetReadingStringOutput(txtNm1, New ReadingStringOutput(txtKm, ReadingStringOutputMode.Katakana))

        ElseIf sender Is txtNm2 Then
            ShowSetumei(0, COL_NM2)
            'かな自動入力
            ImeComp.SetReadingStringOutput(txtNm2, New ReadingStringOutput(txtKm, ReadingStringOutputMode.Katakana))

        ElseIf sender Is cboKeisyoNm Then
            ShowSetumei(0, COL_KEISYO_NM)

        ElseIf sender Is txtRm Then
            ShowSetumei(0, COL_RM)

        ElseIf sender Is txtKm Then
            ShowSetumei(0, COL_KM)

        ElseIf sender Is txtPostNo Then
            ShowSetumei(0, COL_POST_NO)

        ElseIf sender Is txtAdr1 Then
            ShowSetumei(0, COL_ADR1)

        ElseIf sender Is txtAdr2 Then
            ShowSetumei(0, COL_ADR2)

        ElseIf sender Is txtTelno Then
            ShowSetumei(0, COL_TELNO)

        ElseIf sender Is txtFaxno Then
            ShowSetumei(0, COL_FAXNO)

        ElseIf sender Is txtMail Then
            ShowSetumei(0, COL_MAIL)

        ElseIf sender Is txtUrl Then
            ShowSetumei(0, COL_URL)

        ElseIf sender Is txtBikou Then
            ShowSetumei(0, COL_BIKOU)
        ElseIf sender Is txtBikou2 Then
            ShowSetumei(0, COL_BIKOU2)
        ElseIf sender Is txtBikou3 Then
            ShowSetumei(0, COL_BIKOU3)

        ElseIf sender Is cboSiyoKbn Then
            ShowSetumei(0, COL_SIYOU_KBN)

        ElseIf sender Is txtSirskKbn1 OrElse
                sender Is txtSirskKbn2 OrElse
                sender Is txtSirskKbn3 OrElse
                sender Is txtSirskKbn4 OrElse
                sender Is txtSirskKbn5 Then
            ' All five category boxes share one text, so only COL_SIRSK_KBN1 is passed.
            ShowSetumei(0, COL_SIRSK_KBN1)

        ElseIf sender Is cboJigyou Then
            ShowSetumei(0, COL_JIGYOU_NM)

        ElseIf sender Is txtSirskBnrCd Then
            ShowSetumei(0, COL_SIRSK_BNR_CD)

        ElseIf sender Is txtEigTntCd Then
            ShowSetumei(0, COL_EIG_TNT_CD)

        ElseIf sender Is cboSirskSyubetu Then
            ShowSetumei(0, COL_SIRSK_SYUBETU_NM)

        ElseIf sender Is txtTikuCd Then
            ShowSetumei(0, COL_TIKU_CD)

        ElseIf sender Is chkOyaFl Then
            ' The parent flag, the closing type radios, the closing day and the settlement boxes
            ' have no case in ShowSetumei. Their text is set directly here.
            lblSetumei.Text = "【支払先として使用】この仕入先を支払先としても使用する場合はチェックをONにしてください。別の仕入先を支払先にする場合はその仕入先コードを右に指定して下さい。"

        ElseIf sender Is txtSihskCd Then
            ShowSetumei(0, COL_SIH_SK_CD)

        ElseIf sender Is radSimeTuki OrElse
                sender Is radSimeTudo Then
            lblSetumei.Text = "【締切形式】締切形式を選択してください。支払先依存の項目です。支払先として使用する仕入先のみ設定できます。"

        ElseIf sender Is cboSimeYmd1 Then
            lblSetumei.Text = "【締日】リストから選択してください。末日は99です。支払先依存の項目です。支払先として使用する仕入先のみ設定できます。"

        ElseIf sender Is txtKaisyuCdTudo Then
            ' The cast requires sender to be a Ctl_GcCdBox. m_Rm is read once, when focus enters,
            ' so the "current setting" shown does not follow later edits during this focus.
            lblSetumei.Text = "【決済方法方法】決済方法を選択してください。支払先依存の項目です。支払先として使用する仕入先のみ設定できます。[現在の設定]" & CType(sender, Ctl_GcCdBox).m_Rm

        ElseIf sender Is txtKaisyuCd1 Then
            lblSetumei.Text = "【決済方法】締めに対応する決済方法を選択してください。支払先依存の項目です。支払先として使用する仕入先のみ設定できます。[現在の設定]" & CType(sender, Ctl_GcCdBox).m_Rm

        ElseIf sender Is cboTaxProcFl Then
            ShowSetumei(0, COL_TAX_PROC_FL_NM)

        ElseIf sender Is cboGenkakeFl Then
            ShowSetumei(0, COL_GENKAKE_FL_NM)

        ElseIf sender Is cboTaxHsuFl Then
            ShowSetumei(0, COL_TAX_HSU_FL_NM)

        ElseIf sender Is cboKngHsuFl Then
            ShowSetumei(0, COL_KNG_HSU_FL_NM)

        ElseIf sender Is cboTkaSyurui Then
            ShowSetumei(0, COL_TEXT_TKA_SYURUI_NM)

        ElseIf sender Is txtTkaKakeRate Then
            ShowSetumei(0, COL_NUM_TKA_KAKE_RATE)

        ElseIf sender Is cboTkaSyuruiRent Then
            ShowSetumei(0, COL_TEXT_TKA_SYURUI_RENT_NM)

        ElseIf sender Is txtTkaKakeRateRent Then
            ShowSetumei(0, COL_NUM_TKA_KAKE_RATE_RENT)

        ElseIf sender Is cboChuPrnFl Then
            ShowSetumei(0, COL_CMB_CHU_PRN_FL_NM)

        ElseIf sender Is cboTesuuryoFl Then
            ShowSetumei(0, COL_CMB_TESUURYO_FL_NM)

        ElseIf sender Is txtTegataSite Then
            ShowSetumei(0, COL_NUM_TEGATA_SITE)

        ElseIf sender Is txtKozaCd Then
            ' 62 is the literal column that ShowSetumei matches for the trading account. It must
            ' stay in step with Case 62, 63.
            ShowSetumei(0, 62)

        ElseIf sender Is txtSousaiTokskCd Then
            ' 64 is the literal column that ShowSetumei matches for the offset customer. It must
            ' stay in step with Case 64, 65.
            ShowSetumei(0, 64)

        ElseIf sender Is txtYayoiHjo Then
            ShowSetumei(0, COL_YAYOI_HJO)

        ElseIf sender Is txtDaijinHjo Then
            ShowSetumei(0, COL_DAIJIN_HJO)

        ElseIf sender Is txtBugyoTorisk Then
            ShowSetumei(0, COL_BUGYO_TORISK)

        ElseIf sender Is chkFbFl Then
            ' COL_FB_FL and COL_FB_FL_NM give the same text, so passing either one is enough.
            ShowSetumei(0, COL_FB_FL_NM)

        ElseIf sender Is txtFbBankCd Then
            ShowSetumei(0, COL_FB_BANK_CD)

        ElseIf sender Is txtFbBankNm Then
            ShowSetumei(0, COL_FB_BANK_NM)

        ElseIf sender Is txtFbBankkn Then
            ShowSetumei(0, COL_FB_BANK_KN)

        ElseIf sender Is txtFbSitenCd Then
            ShowSetumei(0, COL_FB_SITEN_CD)

        ElseIf sender Is txtFbSitenNm Then
            ShowSetumei(0, COL_FB_SITEN_NM)

        ElseIf sender Is txtFbSitenKn Then
            ShowSetumei(0, COL_FB_SITEN_KN)

        ElseIf sender Is txtFbKozaNo Then
            ShowSetumei(0, COL_FB_KOZA_NO)

        ElseIf sender Is cboFbKozaSyu Then
            ShowSetumei(0, COL_FB_KOZA_SYU_NM)

        ElseIf sender Is txtFbKozaKn Then
            ShowSetumei(0, COL_FB_KOZA_KN)

        ElseIf sender Is cboFbTakoFl Then
            ShowSetumei(0, COL_FB_TAKO_FL_NM)

        ElseIf sender Is cboFbTesuryoFl Then
            ShowSetumei(0, COL_FB_TESURYO_FL_NM)

        ElseIf sender Is txtFbTesuryo Then
            ShowSetumei(0, COL_FB_TESURYO)

        ElseIf sender Is cboFbFuriHouFl Then
            ShowSetumei(0, COL_FB_FURIHOU_FL_NM)

        Else
            ' A sender not listed above clears the label instead of leaving the previous text.
            lblSetumei.Text = ""

        End If

    End Sub

#End Region


End Class
