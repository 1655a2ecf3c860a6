Option Explicit On

Imports FarPoint.Win.Spread

Partial Public Class CustomerMasterForm
    Inherits BaseForm

    '====================================
    '定数宣言
    '====================================
    '行追加時のセルスタイル用
    Private Const C_STYLENAME_DELCHK As String = "styDelChk"
    ''' <summary>
    ''' These names are applied through StyleName in SpdAddRow and must match named styles the sheet
    ''' holds.
    ''' </summary>
    Private Const C_STYLENAME_TEXT As String = "styText"
    Private Const C_STYLENAME_TEXT_RIGHT As String = "styTextRight"
    Private Const C_STYLENAME_INTEGER As String = "styNum"

    '***************************************************************************************
    '*  Module Name     : CustomerMasterForm.vb
    '*  Function Name   : 行追加
    '*  Create          : 2013/05/22
    '***************************************************************************************
    Private Function SpdAddRow() As Integer
        Dim errMsg As String = ""
        ' -255 is the result for the exception and cell-lock paths; 0 means success or no add
        ' permission.
        Dim rtn As Integer = -255

        Dim typToksk As New CLS_M32_Toksk.gtypToksk

        Try
            'アクセス許可がされていない場合
            If (Not m_kengenAdd) Then
                ' Returns 0, the same as success, without adding a row, so callers cannot tell the
                ' two apart by the return value.
                Return 0
            End If

            'スプレッド参照取得
            With Me.spdMaster.ActiveSheet

                '行追加実行
                .AddRows(.RowCount, 1)

                ' AddRows appended at RowCount, so the new row is the last one. An exception from
                ' here on returns rtn but leaves this row in the sheet.
                Dim rowNo As Integer = .RowCount - 1

                'スタイルの設定
                .Cells(rowNo, 1).StyleName = Me.C_STYLENAME_DELCHK
                ' Order matters: the range gives every column from 2 on the text style first, and
                ' the single-column assignments after it override that for the numeric and
                ' right-aligned cells. Column 0 keeps whatever style it already has.
                .Cells(rowNo, 2, rowNo, .ColumnCount - 1).StyleName = Me.C_STYLENAME_TEXT
                ' Columns 40 and 42 receive the numeric 0 set below; ShowSetumei describes these
                ' columns as credit limit amounts.
                .Cells(rowNo, 40).StyleName = Me.C_STYLENAME_INTEGER      '与信常備終了日
                .Cells(rowNo, 42).StyleName = Me.C_STYLENAME_INTEGER      '与信臨時終了日
                .Cells(rowNo, 57).StyleName = Me.C_STYLENAME_INTEGER      '手形サイト
                ' Both pricing multipliers default to 100; the range offered in the help comes
                ' from orgMinValue and orgMaxValue of txtTkaKakeRate and txtTkaKakeRateRent.
                .Cells(rowNo, 84).StyleName = Me.C_STYLENAME_INTEGER      '販売単価掛率
                .Cells(rowNo, 87).StyleName = Me.C_STYLENAME_INTEGER      'レンタル単価掛率
                .Cells(rowNo, 110).StyleName = Me.C_STYLENAME_INTEGER     '更新回数
                .Cells(rowNo, 63).StyleName = Me.C_STYLENAME_TEXT_RIGHT   '郵便番号

                '各セルに初期値設定・選択されているデータを取得
                .Cells(rowNo, 66).StyleName = C_STYLENAME_DELCHK  'FB振替依頼作成フラグ

                '得意先区分(Tag) 事業所
                .Cells(rowNo, 18).Text = cboItiranJigyou.SelectedItem.Tag
                .Cells(rowNo, 19).Text = cboItiranJigyou.SelectedItem.Text

                '得意先種別
                Dim typeComboValue As String = CStr(0)
                ' Each list-backed setting is a pair: the code goes in this column and its display
                ' name, looked up from the value list, in the next one.
                .Cells(rowNo, 45).Text = typeComboValue
                .Cells(rowNo, 46).Text = MasterDefinitions.GetValListNm(m_listTokskSyubetu, typeComboValue)

                '販売先
                typeComboValue = CStr(1)
                .Cells(rowNo, 22).Text = typeComboValue
                .Cells(rowNo, 23).Text = MasterDefinitions.GetValListNm(m_listSeqSiyoKbn, typeComboValue)

                '請求先
                .Cells(rowNo, 26).Text = 0

                '入金グループ
                .Cells(rowNo, 30).Text = "99"

                '弥生補助、大臣補助、奉行取引先、相殺仕入先
                .Cells(rowNo, 33).Text = "    "
                .Cells(rowNo, 36).Text = "    "

                '締切形式
                .Cells(rowNo, 27).Text = CreateSimeTypeString(rowNo)

                '与信常備終了日
                .Cells(rowNo, 39).Text = "        "

                '与信常備限度額
                .Cells(rowNo, 40).Value = 0

                '与信臨時終了日
                .Cells(rowNo, 41).Text = "        "

                '与信臨時限度額
                .Cells(rowNo, 42).Value = 0

                '税処理区分
                typeComboValue = CStr(0)
                ' Tax processing, tax rounding and amount rounding get "0" here only until the
                ' typToksk defaults replace them further down.
                .Cells(rowNo, 47).Text = typeComboValue
                .Cells(rowNo, 48).Text = MasterDefinitions.GetValListNm(m_listTaxProcFl, typeComboValue)

                '現掛区分
                typeComboValue = CStr(1)
                .Cells(rowNo, 49).Text = typeComboValue
                .Cells(rowNo, 50).Text = MasterDefinitions.GetValListNm(m_listGenkakeFl, typeComboValue)

                '消費税端数区分
                typeComboValue = CStr(0)
                .Cells(rowNo, 51).Text = typeComboValue
                .Cells(rowNo, 52).Text = MasterDefinitions.GetValListNm(m_listTaxHsuFl, typeComboValue)

                '金額端数区分
                typeComboValue = CStr(0)
                .Cells(rowNo, 53).Text = typeComboValue
                .Cells(rowNo, 54).Text = MasterDefinitions.GetValListNm(m_listKngHsuFl, typeComboValue)

                '販売単価種類
                typeComboValue = CStr(0)
                .Cells(rowNo, 82).Text = typeComboValue
                .Cells(rowNo, 83).Text = MasterDefinitions.GetValListNm(m_listTkaSyurui, typeComboValue)

                '販売掛率
                .Cells(rowNo, 84).Value = 100

                'レンタル単価種類
                typeComboValue = CStr(0)
                .Cells(rowNo, 85).Text = typeComboValue
                .Cells(rowNo, 86).Text = MasterDefinitions.GetValListNm(m_listTkaSyuruiRent, typeComboValue)

                '掛率
                .Cells(rowNo, 87).Value = 100

                '納品書種類
                typeComboValue = CStr(1)
                .Cells(rowNo, 88).Text = typeComboValue
                .Cells(rowNo, 89).Text = MasterDefinitions.GetValListNm(m_listNhnPrnFl, typeComboValue)

                '請求書種類
                typeComboValue = CStr(1)
                .Cells(rowNo, 43).Text = typeComboValue
                .Cells(rowNo, 44).Text = MasterDefinitions.GetValListNm(m_listSekPrnFl, typeComboValue)

                '手数料負担区分
                typeComboValue = CStr(0)
                .Cells(rowNo, 55).Text = typeComboValue
                .Cells(rowNo, 56).Text = MasterDefinitions.GetValListNm(m_listTesuuryoFl, typeComboValue)

                '手形サイト
                .Cells(rowNo, 57).Value = 0

                '使用区分
                typeComboValue = CStr(1)
                .Cells(rowNo, 103).Text = typeComboValue
                .Cells(rowNo, 104).Text = MasterDefinitions.GetValListNm(m_listSiyoKbn, typeComboValue)

                'FB振替依頼
                .Cells(rowNo, 66).Value = False

                '引落口座指定
                typeComboValue = "1"
                ' This pair is written through Value rather than Text, with the code "1".
                .Cells(rowNo, 67).Value = typeComboValue
                .Cells(rowNo, 68).Text = MasterDefinitions.GetValListNm(m_listJidoHikiKozaFl, typeComboValue)

                '引落口座種別
                typeComboValue = CStr(1)
                .Cells(rowNo, 73).Value = typeComboValue
                .Cells(rowNo, 74).Text = MasterDefinitions.GetValListNm(m_listJidoKozaSyu, typeComboValue)


                '最終請求締切日
                .Cells(rowNo, 105).Text = CreateSeiqSimString("", 0)
                '最終請求確定日
                .Cells(rowNo, 106).Text = CreateSeiqKakuteiString("")

                '更新回数
                .Cells(rowNo, 110).Text = "0"

                '規定値を取得してから格納する
                typToksk.Initialize(True)

                '敬称
                .Cells(rowNo, 5).Text = typToksk.KEISYO_NM

                '税処理区分
                .Cells(rowNo, 47).Text = typToksk.TAX_PROC_FL
                ' These three overwrite the placeholder "0" codes written above with the values
                ' loaded by Initialize(True); the name column is looked up again from the same
                ' value so code and name stay paired.
                .Cells(rowNo, 48).Text = MasterDefinitions.GetValListNm(m_listTaxProcFl, typToksk.TAX_PROC_FL)

                '消費税端数区分
                .Cells(rowNo, 51).Text = typToksk.TAX_HSU_FL
                .Cells(rowNo, 52).Text = MasterDefinitions.GetValListNm(m_listTaxHsuFl, typToksk.TAX_HSU_FL)

                '金額端数区分
                .Cells(rowNo, 53).Text = typToksk.KNG_HSU_FL
                .Cells(rowNo, 54).Text = MasterDefinitions.GetValListNm(m_listKngHsuFl, typToksk.KNG_HSU_FL)

                'セルのロックを変更

                If (SetSpdCellLock(rowNo, rowNo, errMsg) < 0) Then
                    ' Finally still runs after this return and shows errMsg if it is non-empty.
                    Return rtn
                End If

            End With

            Return 0

        Catch ex As Exception
            ' GetFrame(0) of a trace created here is the frame of SpdAddRow itself, not the frame
            ' where the exception was thrown, so the message always names this method and its
            ' class after ex.Message and a blank line.
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            errMsg = ex.Message + vbCrLf + vbCrLf + st.GetMethod().ReflectedType.ToString() + vbCrLf + st.GetMethod().Name

            Return rtn
        Finally
            'エラー発生時はメッセージを表示
            If Not (errMsg = "") Then
                ' Finally runs on every exit path, including the early returns; a dialog appears
                ' only when errMsg is non-empty.
                MessageBox.Show(errMsg, "得意先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Function

    ''' <summary>
    ''' Shows the help text for grid column PI_Col; any column not listed clears the label.
    ''' </summary>
    Private Sub ShowSetumei(ByVal PI_Row As Integer, ByVal PI_Col As Integer)
        Select Case PI_Col
            Case 1
                lblSetumei.Text = "【削除】この行を削除する場合はチェックをつけてください"
            Case 2
                lblSetumei.Text = "【ｺｰﾄﾞ】新規登録時のみ半角英数字記号" & txtCd.MaxLength & "文字まで指定できます。登録後の変更はできません"
            Case 3
                ' The full-width limit is MaxLength / 2, e.g. MaxLength 40 shows 20 full-width and
                ' 40 half-width; "/" is floating division, so an odd MaxLength such as 15 shows
                ' 7.5.
                lblSetumei.Text = "【名称１】必須入力です。全角" & txtNm1.MaxLength / 2 & "文字、半角" & txtNm1.MaxLength & "文字まで指定できます"
            Case 4
                lblSetumei.Text = "【名称２】全角" & txtNm2.MaxLength / 2 & "文字、半角" & txtNm2.MaxLength & "文字まで指定できます"
            Case 5
                lblSetumei.Text = "【敬称】全角" & txtKeisyoNm.MaxLength / 2 & "文字、半角" & txtKeisyoNm.MaxLength & "文字まで指定できます"
            Case 6
                lblSetumei.Text = "【略名】必須入力です。全角" & txtRm.MaxLength / 2 & "文字、半角" & txtRm.MaxLength & "文字まで指定できます"
            Case 9
                lblSetumei.Text = "【住所１】全角" & txtAdr1.MaxLength / 2 & "文字、半角" & txtAdr1.MaxLength & "文字まで指定できます"
            Case 10
                lblSetumei.Text = "【住所２】全角" & txtAdr2.MaxLength / 2 & "文字、半角" & txtAdr2.MaxLength & "文字まで指定できます"
            Case 7
                lblSetumei.Text = "【カナ】全角" & KanaNameBox.MaxLength / 2 & "文字、半角" & KanaNameBox.MaxLength & "文字まで指定できます"
            Case 8
                lblSetumei.Text = "【郵便番号】" & txtPostNo.MaxLength & "文字まで指定できます"
            Case 11
                lblSetumei.Text = "【電話番号】" & txtTelno.MaxLength & "文字まで指定できます"
            Case 12
                lblSetumei.Text = "【FAX】" & FaxNumberBox.MaxLength & "文字まで指定できます"
            Case 13
                lblSetumei.Text = "【メール】" & txtMail.MaxLength & "文字まで指定できます"
            Case 14
                lblSetumei.Text = "【URL】" & txtUrl.MaxLength & "文字まで指定できます"
            Case 15
                lblSetumei.Text = "【備考】全角" & txtBikou.MaxLength / 2 & "文字、半角" & txtBikou.MaxLength & "文字まで指定できます"
            Case 16
                lblSetumei.Text = "【備考】全角" & txtBikou2.MaxLength / 2 & "文字、半角" & txtBikou2.MaxLength & "文字まで指定できます"
            Case 17
                lblSetumei.Text = "【備考】全角" & txtBikou3.MaxLength / 2 & "文字、半角" & txtBikou3.MaxLength & "文字まで指定できます"
            ' Each column appears in only one case, so the order of the cases does not change
            ' which text is shown.
            Case 98, 99, 100, 101, 102
                lblSetumei.Text = "【得意先区分】半角1文字を指定できます。検索に利用します"
            Case 19
                lblSetumei.Text = "【事業所】事業所を指定すると検索の絞込みに利用できます。帳票によっては事業所ごとに出力・集計されます"
            Case 96, 97
                lblSetumei.Text = "【得意先分類】帳票によっては得意先分類ごとに出力・集計されます"
            Case 20, 21
                lblSetumei.Text = "【営業担当】必須入力です。得意先の主担当者です。帳票によってはこの担当者ごとに出力・集計されます"
            Case 46
                ' Help is keyed to the name column of each code/name pair (46, 48, 50 and so on);
                ' the code columns themselves fall to Case Else and clear the label.
                lblSetumei.Text = "【得意先種別】リストから選択してください。請求先依存の項目です。請求先として使用する得意先のみ設定できます。"
            Case 94, 95
                lblSetumei.Text = "【地区】帳票によっては地区ごとに出力・集計されます"
            Case 24
                lblSetumei.Text = "【請求先】必須入力です。請求書の宛先や残高（売掛/前受/請求）の集計単位になります。別得意先を請求先にする場合は登録済みの得意先コードを指定してください。"
            Case 25
                lblSetumei.Text = "【入金ｸﾞﾙｰﾌﾟ】本社がまとめて入金するなど、本社・支店に同じ値を設定してグループ化すると、合計請求書の発行や入金振替処理ができます。"
            Case 27
                lblSetumei.Text = "【締切形式】締切形式を選択してください。変更、確認する場合はリストの「変更、確認」を選択してください。請求先依存の項目です。請求先として使用する得意先のみ設定できます。"
            Case 39
                lblSetumei.Text = "【与信常備終了日】通常の与信管理終了日を入力してください。請求先として使用する得意先のみ設定できます。"
            Case 40
                ' N0 adds digit grouping, so a limit of 99999999 shows as 99,999,999.
                lblSetumei.Text = "【与信常備限度額】入力画面に表示されます。請求先として使用する得意先のみ設定できます。" & String.Format("{0:N0}", txtYsn_t_gak.orgMinValue) & "～" & String.Format("{0:N0}", txtYsn_t_gak.orgMaxValue) & "が指定できます"
            Case 41
                lblSetumei.Text = "【与信臨時終了日】臨時の与信管理終了日を入力してください。請求先として使用する得意先のみ設定できます。"
            Case 42
                lblSetumei.Text = "【与信臨時限度額】入力画面に表示されます。請求先として使用する得意先のみ設定できます。" & String.Format("{0:N0}", txtYsn_r_gak.orgMinValue) & "～" & String.Format("{0:N0}", txtYsn_r_gak.orgMaxValue) & "が指定できます"
            Case 48
                lblSetumei.Text = "【税処理区分】リストから選択してください。請求時外税を選択した場合は現掛区分に現金は設定できません"
            Case 50
                lblSetumei.Text = "【現掛区分】リストから選択してください。税処理区分が請求時外税の場合は現金を登録できません"
            Case 52
                lblSetumei.Text = "【税端数区分】消費税の端数処理方法をリストから選択してください"
            Case 54
                lblSetumei.Text = "【金額端数区分】金額の端数処理方法をリストから選択してください"
            Case 83
                lblSetumei.Text = "【販売単価種類】売上(種別=販売)時に商品に登録されているどの単価を採用するか、リストから選択してください"
            Case 84
                lblSetumei.Text = "【販売単価掛率】採用単価への掛率を設定します。(種別=販売)" & txtTkaKakeRate.orgMinValue & "～" & txtTkaKakeRate.orgMaxValue & "が指定できます"
            Case 86
                lblSetumei.Text = "【ﾚﾝﾀﾙ単価種類】売上(種別=ﾚﾝﾀﾙ)時に商品に登録されているどの単価を採用するか、リストから選択してください"
            Case 87
                lblSetumei.Text = "【ﾚﾝﾀﾙ単価掛率】採用単価への掛率を設定します。(種別=ﾚﾝﾀﾙ)" & txtTkaKakeRateRent.orgMinValue & "～" & txtTkaKakeRateRent.orgMaxValue & "が指定できます"
            Case 89
                lblSetumei.Text = "【納品書種類】リストから選択してください。"
            Case 44
                lblSetumei.Text = "【請求書種類】リストから選択してください。請求先依存の項目です。請求先として使用する得意先のみ設定できます。"
            Case 90, 91
                lblSetumei.Text = "【運送会社】売上入力時に初期設定される運送会社です"
            Case 92, 93
                lblSetumei.Text = "【送付元】売上入力時に初期設定される送付元です"
            Case 56
                lblSetumei.Text = "【手数料負担区分】リストから選択してください。"
            Case 57
                lblSetumei.Text = "【手形ｻｲﾄ】" & txtTegataSite.orgMinValue & "日～" & txtTegataSite.orgMaxValue & "日が指定できます"
            Case 58, 59
                lblSetumei.Text = "【取引口座】指定した口座が入金入力で初期表示されます"
            Case 60, 61
                lblSetumei.Text = "【相殺仕入先】入金入力で相殺指定時に初期表示される仕入先です。請求先として使用する得意先のみ設定できます。"
            Case 77, 78, 79, 80, 81
                lblSetumei.Text = "【先方担当者】登録しておくと入力画面でご担当者をリストから選択できます"
            Case 65
                lblSetumei.Text = "【振込依頼人名】FB入金ｲﾝﾎﾟｰﾄで請求先引当に利用します。半角" & txtIraininNm.MaxLength & "文字まで指定できます"
            Case 66
                lblSetumei.Text = "【FB振替依頼】FB振替依頼作成を作成する得意先の場合はチェックをつけます"
            Case 67, 68
                lblSetumei.Text = "【引落口座指定】振替依頼（引落）をする口座の指定方法を選択します"
            Case 69
                lblSetumei.Text = "【引落銀行ｺｰﾄﾞ】振替依頼（引落）をする口座の銀行ｺｰﾄﾞを指定します。半角数字 " & txtJidoBankCd.MaxLength & "文字を指定します"
            Case 70
                lblSetumei.Text = "【引落銀行名】振替依頼（引落）をする口座の銀行名を指定します。半角英数字ｶﾅ " & txtJidoBankNm.MaxLength & "文字まで指定できます"
            Case 71
                lblSetumei.Text = "【引落支店ｺｰﾄﾞ】振替依頼（引落）をする口座の支店ｺｰﾄﾞを指定します。半角数字 " & txtJidoSitenCd.MaxLength & "文字を指定します"
            Case 72
                lblSetumei.Text = "【引落支店名】振替依頼（引落）をする口座の支店名を指定します。半角英数字ｶﾅ " & txtJidoSitenNm.MaxLength & "文字まで指定できます"
            Case 73, 74
                lblSetumei.Text = "【引落口座種別】振替依頼（引落）をする口座の種別を指定します"
            Case 75
                lblSetumei.Text = "【引落口座番号】振替依頼（引落）をする口座の口座番号を指定します。半角数字 " & txtJidoKozaNo.MaxLength & "文字まで指定できます"
            Case 76
                lblSetumei.Text = "【引落口座名義】振替依頼（引落）をする口座の名義を指定します。半角英数字ｶﾅ " & txtJidoMeigi.MaxLength & "文字まで指定できます"
            Case 62
                lblSetumei.Text = "【弥生補助】弥生会計に転記する際の補助科目です。請求先依存の項目です。請求先として使用する得意先のみ設定できます。"
            Case 64
                lblSetumei.Text = "【大臣補助】大蔵大臣に転記する際の補助科目です。請求先依存の項目です。請求先として使用する得意先のみ設定できます。"
            Case 63
                lblSetumei.Text = "【奉行取引先】勘定奉行に転記する際の取引先コードです。請求先依存の項目です。請求先として使用する得意先のみ設定できます。"
            Case 103, 104
                lblSetumei.Text = "【使用区分】「売上停止」は受注・売上入力時に検索表示されません。「使用しない」にすると伝票入力時や検索時に表示されません"
            Case 105
                lblSetumei.Text = "【最終請求締切日】最終請求締切日と請求書発行状況です"
            Case 106
                lblSetumei.Text = "【最終請求確定日】最終請求確定日です"
            Case 107
                lblSetumei.Text = "【登録日時】登録日時です"
            Case 108
                lblSetumei.Text = "【更新日時】最終更新日時です"
            Case 109
                lblSetumei.Text = "【入力担当者】このデータを登録した担当者のコードです"
            Case 110
                lblSetumei.Text = "【更新回数】更新された回数です"
            Case Else
                lblSetumei.Text = ""
        End Select
    End Sub

End Class
