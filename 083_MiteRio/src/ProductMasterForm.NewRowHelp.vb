' Appends a new product row to the spreadsheet grid with default styles and values, and shows help
' text for whichever grid column is selected. SpdAddRow checks add permission, appends one row,
' and styles its cells. It then fills each attribute as a code column paired with a display-name
' column looked up through MstDef.GetValListNm, zeroes the numeric and price cells, overwrites
' some defaults from an initialized CLS_M52_Hin record, and finally applies edit locks through
' SetSpdCellLock. ShowSetumei maps a column index to an explanation in lblSetumei. Its column
' numbers must match the layout SpdAddRow fills.
Option Explicit On

Imports GrapeCity.Win.Editors
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType

Partial Public Class ProductMasterForm
    Inherits FRM_COM01_001

#Region "定数定義"
#End Region

#Region "変数定義"
#End Region

    ''' <summary>
    ''' Returns 0 when the row was added, and also 0 when the user has no add permission. It returns
    ''' -255 when SetSpdCellLock fails or an exception is caught.
    ''' </summary>
    Private Function SpdAddRow() As Integer
        ' Preset to the failure value. Only the assignment after every step has finished sets 0,
        ' so an Exit Function or an exception leaves -255.
        SpdAddRow = -255
        ' The Finally block shows a message box whenever this text is non-empty.
        Dim msErr As String = ""
        Dim typHin As New CLS_M52_Hin.gtypHin

        Try
            ' With no add permission, nothing is appended. The caller gets 0, the same result as a
            ' successful add.
            If m_kengenAdd = False Then
                Return 0
            End If

            With spdMaster.ActiveSheet
                ' Appends after the last row, so rowMeisai is the new row's index. For example,
                ' with 5 existing rows the new row is index 5.
                .AddRows(.RowCount, 1)
                Dim rowMeisai = .RowCount - 1

                .Cells(rowMeisai, 2).StyleName = C_STYLENAME_DELCHK '削除ﾁｪｯｸﾎﾞｯｸｽ
                ' Gives every column from 3 to the last a plain text style first. The following
                ' lines then override single columns. If this line moved below them, it would wipe
                ' out those specific styles.
                .Cells(rowMeisai, 3, rowMeisai, .ColumnCount - 1).StyleName = C_STYLENAME_TEXT
                .Cells(rowMeisai, 19).StyleName = C_STYLENAME_TEXT_MULTILINE
                .Cells(rowMeisai, 17).StyleName = C_STYLENAME_JUR
                .Cells(rowMeisai, 46).StyleName = C_STYLENAME_IRISUR
                .Cells(rowMeisai, 47).StyleName = C_STYLENAME_INTEGER
                .Cells(rowMeisai, 61).StyleName = C_STYLENAME_SYUTOKU_KIN
                .Cells(rowMeisai, 62).StyleName = C_STYLENAME_TAIYONEN
                '経費科目
                .Cells(rowMeisai, 48).StyleName = C_STYLENAME_DELCHK
                .Cells(rowMeisai, 49).StyleName = C_STYLENAME_TEXT_RIGHT
                .Cells(rowMeisai, 50).StyleName = C_STYLENAME_TEXT_RIGHT
                '補助科目
                .Cells(rowMeisai, 52).StyleName = C_STYLENAME_DELCHK
                .Cells(rowMeisai, 53).StyleName = C_STYLENAME_TEXT_RIGHT
                .Cells(rowMeisai, 54).StyleName = C_STYLENAME_TEXT_RIGHT
                '単価項目
                .Cells(0, 63, .RowCount - 1, 91).StyleName = C_STYLENAME_TANKA
                .Cells(rowMeisai, 100).StyleName = C_STYLENAME_INTEGER

                ' Each attribute is stored as a code cell followed by its name cell. For example,
                ' code "001" goes in column 8 and its name from m_listHinSyu goes in column 9, so
                ' the code and its display name stay paired.
                Dim strNulChar As String = ""
                '商品種別
                strNulChar = "001"
                .Cells(rowMeisai, 8).Text = strNulChar
                .Cells(rowMeisai, 9).Text = MstDef.GetValListNm(m_listHinSyu, strNulChar)
                '商品分類１
                strNulChar = m_DefaultHinBnrCd1
                .Cells(rowMeisai, 10).Text = strNulChar
                ' The default category code is pushed through txtHinBnrCd1 and CdCheck. Column 11
                ' then takes whatever lblHinBnrNm1 holds afterwards, and the text box is left
                ' showing that code.
                txtHinBnrCd1.Text = strNulChar
                txtHinBnrCd1.CdCheck()
                .Cells(rowMeisai, 11).Text = lblHinBnrNm1.Text
                '事業所
                .Cells(rowMeisai, 25).Text = CType(cboItiranJigyou.SelectedItem.Tag, String)
                .Cells(rowMeisai, 26).Text = cboItiranJigyou.SelectedItem.Text
                '販売分類
                strNulChar = "4"
                .Cells(rowMeisai, 27).Text = strNulChar
                .Cells(rowMeisai, 28).Text = MstDef.GetValListNm(m_listHanBnrFl, strNulChar)
                '在庫管理要否
                strNulChar = CType(1, String)
                .Cells(rowMeisai, 29).Text = strNulChar
                .Cells(rowMeisai, 30).Text = MstDef.GetValListNm(m_listZaikoYouhi, strNulChar)
                '追跡可否
                .Cells(rowMeisai, 31).Text = ""
                strNulChar = CType(0, String)
                .Cells(rowMeisai, 32).Text = strNulChar
                .Cells(rowMeisai, 33).Text = MstDef.GetValListNm(m_listTuisekiFl, strNulChar)
                '単位重量
                .Cells(rowMeisai, 17).Value = 0

                '金額端数区分
                strNulChar = CType(0, String)
                .Cells(rowMeisai, 34).Text = strNulChar
                .Cells(rowMeisai, 35).Text = MstDef.GetValListNm(m_listKngHsuFl, strNulChar)
                '掛率使用要否
                strNulChar = CType(1, String)
                .Cells(rowMeisai, 36).Text = strNulChar
                .Cells(rowMeisai, 37).Text = MstDef.GetValListNm(m_listKakerituYouhi, strNulChar)
                '販売原価計算法
                strNulChar = CType(FK01.gunyGENKA_HOU, String)
                .Cells(rowMeisai, 38).Text = strNulChar
                .Cells(rowMeisai, 39).Text = MstDef.GetValListNm(m_listGenkaHou, strNulChar)
                '棚卸評価法
                strNulChar = CType(FK01.gunyTANA_HOU, String)
                .Cells(rowMeisai, 40).Text = strNulChar
                .Cells(rowMeisai, 41).Text = MstDef.GetValListNm(m_listTanaHou, strNulChar)
                '課税区分（売上）
                strNulChar = FK01.gunyKAZEI_URI_CD
                .Cells(rowMeisai, 42).Text = strNulChar
                .Cells(rowMeisai, 43).Text = MstDef.GetValListNm(m_listKazeiUri, strNulChar)
                '課税区分（仕入）
                strNulChar = FK01.gunyKAZEI_SIR_CD
                .Cells(rowMeisai, 44).Text = strNulChar
                .Cells(rowMeisai, 45).Text = MstDef.GetValListNm(m_listKazeiSir, strNulChar)

                '標準入数
                .Cells(rowMeisai, 46).Value = 0
                'リードタイム
                .Cells(rowMeisai, 47).Value = 0
                '取得価格
                .Cells(rowMeisai, 61).Value = 0
                '耐用年数
                .Cells(rowMeisai, 62).Value = 0

                '項目の初期値設定
                '諸経費使用
                .Cells(rowMeisai, 48).Value = False
                '補助科目使用
                .Cells(rowMeisai, 52).Value = False

                '単価初期値
                '標準原価単価
                .Cells(rowMeisai, 63).Value = 0
                '標準売上単価
                .Cells(rowMeisai, 64).Value = 0
                .Cells(rowMeisai, 65).Value = 0
                '売上単価１
                .Cells(rowMeisai, 66).Value = 0
                .Cells(rowMeisai, 67).Value = 0
                '売上単価２
                .Cells(rowMeisai, 68).Value = 0
                .Cells(rowMeisai, 69).Value = 0
                '売上単価３
                .Cells(rowMeisai, 70).Value = 0
                .Cells(rowMeisai, 71).Value = 0
                '売上単価４
                .Cells(rowMeisai, 72).Value = 0
                .Cells(rowMeisai, 73).Value = 0
                '標準仕入単価
                .Cells(rowMeisai, 74).Value = 0
                .Cells(rowMeisai, 75).Value = 0

                'レンタル標準原価単価
                .Cells(rowMeisai, 76).Value = 0
                'レンタル標準売上単価
                .Cells(rowMeisai, 77).Value = 0
                .Cells(rowMeisai, 78).Value = 0
                'レンタル売上単価１
                .Cells(rowMeisai, 79).Value = 0
                .Cells(rowMeisai, 80).Value = 0
                'レンタル売上単価２
                .Cells(rowMeisai, 81).Value = 0
                .Cells(rowMeisai, 82).Value = 0
                'レンタル売上単価３
                .Cells(rowMeisai, 83).Value = 0
                .Cells(rowMeisai, 84).Value = 0
                'レンタル売上単価４
                .Cells(rowMeisai, 85).Value = 0
                .Cells(rowMeisai, 86).Value = 0
                'レンタル標準仕入単価
                .Cells(rowMeisai, 87).Value = 0
                .Cells(rowMeisai, 88).Value = 0

                '滅損単価
                .Cells(rowMeisai, 89).Value = 0
                .Cells(rowMeisai, 90).Value = 0
                '在庫単価
                .Cells(rowMeisai, 91).Value = 0

                '使用区分
                strNulChar = CType(1, String)
                .Cells(rowMeisai, 92).Text = strNulChar
                .Cells(rowMeisai, 93).Text = MstDef.GetValListNm(m_listSiyoKbn, strNulChar)

                ' Initialize(True) fills the record's defaults. Its unit name, rounding flag,
                ' valuation method and cost method replace the values placed earlier in columns 16
                ' and 34 to 41. These name lookups pass CInt of each flag rather than a string
                ' code.
                typHin.Initialize(True)
                .Cells(rowMeisai, 16).Text = typHin.TANI_NM
                .Cells(rowMeisai, 34).Text = CType(typHin.KNG_HSU_FL, String)
                .Cells(rowMeisai, 35).Text = MstDef.GetValListNm(m_listKngHsuFl, CInt(typHin.KNG_HSU_FL))
                .Cells(rowMeisai, 40).Text = CType(typHin.TANA_HOU, String)
                .Cells(rowMeisai, 41).Text = MstDef.GetValListNm(m_listTanaHou, CInt(typHin.TANA_HOU))
                .Cells(rowMeisai, 38).Text = CType(typHin.GENKA_HOU, String)
                .Cells(rowMeisai, 39).Text = MstDef.GetValListNm(m_listGenkaHou, CInt(typHin.GENKA_HOU))

                ' Applies edit locking only to the new row. On a negative result the function
                ' exits with -255, and the row stays added and filled.
                If SetSpdCellLock(rowMeisai, rowMeisai, msErr) < 0 Then Exit Function '商品セル編集可否の設定
            End With
            SpdAddRow = 0
        Catch ex As Exception
            ' Frame 0 of a fresh stack trace is the current method, so the message names this
            ' class and SpdAddRow.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            msErr = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString() & vbCrLf & st.GetMethod().Name
        Finally
            ' Runs on every exit path, including the permission Return and Exit Function. A box
            ' appears only when msErr was filled.
            If msErr <> "" Then
                MessageBox.Show(msErr, "商品登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Function

    ''' <summary>
    ''' 選択した列における説明文の表示処理
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ShowSetumei(ByVal PI_Row As Integer, ByVal PI_Col As Integer)

        ' Any column without a case, such as 8, 25 or 27, falls to Case Else and clears the label,
        ' so no stale help is left showing. Case values are all distinct, so their order has no
        ' effect.
        Select Case PI_Col
            Case 2
                lblSetumei.Text = "【削除】この行を削除する場合はチェックをつけてください"
            Case 3
                ' Length limits are read from MaxLength of the matching single-record controls.
                ' The help text therefore follows those controls rather than grid settings.
                lblSetumei.Text = "【ｺｰﾄﾞ】新規登録時のみ半角英数字記号" & txtCd.MaxLength & "文字まで指定できます。登録後の変更はできません"
            Case 4
                ' MaxLength / 2 is floating-point division. A MaxLength of 40 shows "20", but 41
                ' would show "20.5".
                lblSetumei.Text = "【品名】必須入力です。全角" & txtNm1.MaxLength / 2 & "文字、半角" & txtNm1.MaxLength & "文字まで指定できます"
            Case 5
                ' The caption comes from gstrKIKAKU_TITLE, so the label follows the configured
                ' name for this field.
                lblSetumei.Text = "【" & gstrKIKAKU_TITLE & "】全角" & txtNm2.MaxLength / 2 & "文字、半角" & txtNm2.MaxLength & "文字まで指定できます"
            Case 6
                ' The kana limit is read from the control named Account.
                lblSetumei.Text = "【カナ】全角" & Account.MaxLength / 2 & "文字、半角" & Account.MaxLength & "文字まで指定できます"
            Case 7
                lblSetumei.Text = "【略名】全角" & txtRm.MaxLength / 2 & "文字、半角" & txtRm.MaxLength & "文字まで指定できます"
            Case 9
                lblSetumei.Text = "【商品種別】伝票の入力時に初期設定される商品種別を設定します"
            Case 92, 93
                lblSetumei.Text = "【使用区分】「使用しない」にすると伝票入力時や検索時に表示されません"
            Case 10, 11
                ' Each pair of a category code column and its name column shares one text. The
                ' caption comes from gstrHIN_BNR1, gstrHIN_BNR2 or gstrHIN_BNR3.
                lblSetumei.Text = "【" & gstrHIN_BNR1 & "】必須入力です。帳票によっては商品分類ごとに出力・集計されます"
            Case 12, 13
                lblSetumei.Text = "【" & gstrHIN_BNR2 & "】必須入力です。帳票によっては商品分類ごとに出力・集計されます"
            Case 14, 15
                lblSetumei.Text = "【" & gstrHIN_BNR3 & "】必須入力です。帳票によっては商品分類ごとに出力・集計されます"
            Case 18
                lblSetumei.Text = "【画像パス】この商品の画像ファイルのパスを指定してください。"
            Case 19
                lblSetumei.Text = "【コメント】この商品のメモを入力します"
            Case 16
                lblSetumei.Text = "【単位】全角" & txtTaniNm.MaxLength / 2 & "文字、半角" & txtTaniNm.MaxLength & "文字まで指定できます"
            Case 17
                lblSetumei.Text = "【単位重量】商品１つあたりの重量です"
            ' All five product-class columns share one explanation.
            Case 20, 21, 22, 23, 24
                lblSetumei.Text = "【商品区分】半角1文字を指定できます。検索に利用できます"
            Case 26
                lblSetumei.Text = "【事業所】事業所を指定すると検索の絞込みに利用できます。帳票によっては事業所ごとに出力・集計されます"
            Case 28
                lblSetumei.Text = "【販売分類】売上日計表で使用します。売上伝票で種別≠レンタルの場合に、この項目の設定にしたがって販売売上～運賃に振り分けられます"
            Case 30
                lblSetumei.Text = "【在庫管理要否】この商品を在庫管理する場合は「必要」を選択してください"
            Case 33
                lblSetumei.Text = "【追跡番号使用】ハンディ検品オプションを利用している場合、「する」を選択すると社内で一意の番号での出庫/入庫を確認できます。（在庫管理する商品のみ）"
            Case 35
                lblSetumei.Text = "【金額端数区分】金額の端数処理方法をリストから選択してください"
            Case 37
                lblSetumei.Text = "【掛率使用要否】得意先マスタ、仕入先マスタの単価掛率を使用するかしないかを選択してください"
            Case 39
                lblSetumei.Text = "【販売原価計算法】売上原価の計算方法をリストから選択してください"
            Case 41
                lblSetumei.Text = "【棚卸評価法】在庫金額の計算方法をリストから選択してください"
            Case 43
                lblSetumei.Text = "【課税区分売上】商品の売上時の税率を設定している課税区分を設定します"
            Case 45
                lblSetumei.Text = "【課税区分仕入】商品の仕入時の税率を設定している課税区分を設定します"
            Case 46
                lblSetumei.Text = "【標準入数】商品１ケースあたりの入数です"
            Case 47
                lblSetumei.Text = "【ﾘｰﾄﾞﾀｲﾑ】受注入力から同時発注する時、受注納期からﾘｰﾄﾞﾀｲﾑ(日)前の日付が発注の納入期日に初期設定されます"

            Case 48
                lblSetumei.Text = "【諸経費区分】未払金管理を行う場合に発注伝票、仕入伝票で伝区が「諸経費」の場合に使用できる商品を登録します。会計連動オプション利用時にONにすると借方科目を指定できます。伝票で使用された後は変更できません"
            ' Columns 49, 50 and 51 show identical text, as do 53, 54 and 55.
            Case 49, 51
                lblSetumei.Text = "【借方科目】諸経費区分がONの場合に指定できます。直接入力するか、会計ソフトに登録されている借方科目を参照画面より選択できます"
            Case 50
                lblSetumei.Text = "【借方科目】諸経費区分がONの場合に指定できます。直接入力するか、会計ソフトに登録されている借方科目を参照画面より選択できます"

            Case 52
                lblSetumei.Text = "【補助科目使用】諸経費区分がONの場合に使用できます。ONにすると借方科目の補助科目を指定できます"

            Case 53, 55
                lblSetumei.Text = "【補助科目】補助科目「使用する」ONの場合に指定できます。直接入力するか、会計ソフトに登録されている補助科目を参照画面より選択できます"
            Case 54
                lblSetumei.Text = "【補助科目】補助科目「使用する」ONの場合に指定できます。直接入力するか、会計ソフトに登録されている補助科目を参照画面より選択できます"

            Case 56, 57
                lblSetumei.Text = "【得意先】この商品の主得意先です。検索に利用できます"
            Case 58, 59
                lblSetumei.Text = "【仕入先】この商品の主仕入先です。検索に利用できます"
            Case 60
                lblSetumei.Text = "【取得日】この商品の取得日を入力します。帳票などでこの項目が使われるところはありません"
            Case 61
                lblSetumei.Text = "【取得価格】この商品の取得価格を入力します。帳票などでこの項目が使われるところはありません"
            Case 62
                lblSetumei.Text = "【耐用年数】この商品の耐用年数を入力します。帳票などでこの項目が使われるところはありません"
            Case 63
                lblSetumei.Text = "【[販売単価] 標準原価単価】受注伝票・売上伝票で種別=販売の場合、得意先で販売原価計算法に標準原価を選択していると原単価に初期設定されます。発注伝票・仕入伝票で種別=販売の場合、仕入で販売単価種類に標準原価を選択していると単価に初期設定されます"
            ' Price help covers the code and value column pairs that SpdAddRow zeroes, such as 64
            ' and 65.
            Case 64, 65
                lblSetumei.Text = "【[販売単価] 標準売上単価】受注伝票・売上伝票で種別=販売の場合、得意先や仕入先で販売単価種類に標準売上単価を指定しているとこの単価が初期設定されます"
            Case 66, 67
                lblSetumei.Text = "【[販売単価] 売上単価１】受注伝票・売上伝票で種別=販売の場合、得意先で販売単価種類に売上単価１を指定しているとこの単価が初期設定されます"
            Case 68, 69
                lblSetumei.Text = "【[販売単価] 売上単価２】受注伝票・売上伝票で種別=販売の場合、得意先で販売単価種類に売上単価２を指定しているとこの単価が初期設定されます"
            Case 70, 71
                lblSetumei.Text = "【[販売単価] 売上単価３】受注伝票・売上伝票で種別=販売の場合、得意先で販売単価種類に売上単価３を指定しているとこの単価が初期設定されます"
            Case 72, 73
                lblSetumei.Text = "【[販売単価] 売上単価４】受注伝票・売上伝票で種別=販売の場合、得意先で販売単価種類に売上単価４を指定しているとこの単価が初期設定されます"
            Case 74, 75
                lblSetumei.Text = "【[販売単価] 標準仕入単価】発注伝票・仕入伝票で種別=販売の場合、仕入先で販売単価種類に標準仕入単価を指定しているとこの単価が初期設定されます"

            ' Column 76 has its own case, and column 78 falls to Case Else and clears the label.
            Case 76
                lblSetumei.Text = "【[ﾚﾝﾀﾙ単価] 標準原価単価】受注伝票・売上伝票で種別=ﾚﾝﾀﾙのとき、原単価に初期設定されます"
            Case 77
                lblSetumei.Text = "【[ﾚﾝﾀﾙ単価] 標準売上単価】受注伝票・売上伝票で種別=ﾚﾝﾀﾙの場合、得意先や仕入先でﾚﾝﾀﾙ単価種類に標準売上単価を指定しているとこの単価が初期設定されます"
            Case 79, 80
                lblSetumei.Text = "【[ﾚﾝﾀﾙ単価] 売上単価１】受注伝票・売上伝票で種別=ﾚﾝﾀﾙの場合、得意先でﾚﾝﾀﾙ単価種類に売上単価１を指定しているとこの単価が初期設定されます"
            Case 81, 82
                lblSetumei.Text = "【[ﾚﾝﾀﾙ単価] 売上単価２】受注伝票・売上伝票で種別=ﾚﾝﾀﾙの場合、得意先でﾚﾝﾀﾙ単価種類に売上単価２を指定しているとこの単価が初期設定されます"
            Case 83, 84
                lblSetumei.Text = "【[ﾚﾝﾀﾙ単価] 売上単価３】受注伝票・売上伝票で種別=ﾚﾝﾀﾙの場合、得意先でﾚﾝﾀﾙ単価種類に売上単価３を指定しているとこの単価が初期設定されます"
            Case 85, 86
                lblSetumei.Text = "【[ﾚﾝﾀﾙ単価] 売上単価４】受注伝票・売上伝票で種別=ﾚﾝﾀﾙの場合、得意先でﾚﾝﾀﾙ単価種類に売上単価４を指定しているとこの単価が初期設定されます"
            Case 87, 88
                lblSetumei.Text = "【[ﾚﾝﾀﾙ単価] 標準仕入単価】発注伝票・仕入伝票で種別=ﾚﾝﾀﾙの場合、仕入先でﾚﾝﾀﾙ単価種類に標準仕入単価を指定しているとこの単価が初期設定されます"
            Case 89, 90
                lblSetumei.Text = "【滅損単価】見積受注入力または売上入力で種別=滅損の場合に初期設定されます"
            Case 91
                lblSetumei.Text = "【在庫単価】在庫一覧表などで棚卸評価法＝在庫単価の商品に採用される単価です"
            Case 94
                ' The three remarks columns 94 to 96 take their limits from txtBikou, txtBikou2
                ' and txtBikou3 in that order.
                lblSetumei.Text = "【備考】全角" & txtBikou.MaxLength / 2 & "文字、半角" & txtBikou.MaxLength & "文字まで指定できます"
            Case 95
                lblSetumei.Text = "【備考】全角" & txtBikou2.MaxLength / 2 & "文字、半角" & txtBikou2.MaxLength & "文字まで指定できます"
            Case 96
                lblSetumei.Text = "【備考】全角" & txtBikou3.MaxLength / 2 & "文字、半角" & txtBikou3.MaxLength & "文字まで指定できます"
            Case 97
                lblSetumei.Text = "【登録日時】登録日時です"
            Case 98
                lblSetumei.Text = "【更新日時】最終更新日時です"
            Case 99
                lblSetumei.Text = "【登録担当者】このデータを登録した担当者のコードです"
            Case 100
                lblSetumei.Text = "【更新回数】更新された回数です"

            ' Clearing here stops the previous column's text from staying on screen.
            Case Else
                lblSetumei.Text = ""
        End Select

    End Sub

End Class
