Partial Public Class CustomerMasterForm
    Inherits BaseForm

#Region " 定数定義 "

#End Region

#Region " スプレッドの定義 "
    ''' <summary>スプレッドの表示スタイルを定義する【ヘッダー処理】</summary> 
    Private Function SetSpdDefine() As Integer
        Dim strMsg As String = ""
        ' This stays -255 unless every style is added and the layout finishes. A failing style
        ' call leaves through Exit Try, which skips the layout.
        Dim intRtn As Integer = -255

        Try

            'スプレッドのタブ表示設定
            spdMaster.TabStripPolicy = FarPoint.Win.Spread.TabStripPolicy.Always

            'フォーカスインディケータの設定
            SpdComm.SetFocusIndicator(spdMaster)

            '日本語入力モード初期化
            SpdComm.ChangeInputmap(spdMaster)

            'ブロック選択の設定
            spdMaster.SelectionBlockOptions = FarPoint.Win.Spread.SelectionBlockOptions.None

            'セル参照形式をR1C1形式にする
            spdMaster.ActiveSheet.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1

            With spdMaster.ActiveSheet.Models.Selection
                '選択ポリシー：単一選択
                .SelectionPolicy = FarPoint.Win.Spread.Model.SelectionPolicy.Single
                '選択単位：ｾﾙ単位
                .SelectionUnit = FarPoint.Win.Spread.Model.SelectionUnit.Cell
            End With
            '操作モード
            spdMaster.ActiveSheet.OperationMode = FarPoint.Win.Spread.OperationMode.Normal

            'ﾁｪｯｸﾎﾞｯｸｽｽﾀｲﾙ(SpdComm内共通関数を利用）
            If SpdComm.AddNamedStyle_CheckBox(spdMaster, C_STYLENAME_DELCHK, strMsg, False, FarPoint.Win.Spread.CellHorizontalAlignment.Center, FarPoint.Win.Spread.CellVerticalAlignment.Center) <> 0 Then Exit Try

            '文字列[CHAR]
            If SpdComm.AddNamedStyle_Text(spdMaster, C_STYLENAME_TEXT, strMsg, 255, True, FarPoint.Win.Spread.CellHorizontalAlignment.Left, FarPoint.Win.Spread.CellVerticalAlignment.Center) <> 0 Then Exit Try
            '文字列[CHAR](右寄せ）
            If SpdComm.AddNamedStyle_Text(spdMaster, C_STYLENAME_TEXT_RIGHT, strMsg, 255, True, FarPoint.Win.Spread.CellHorizontalAlignment.Right, FarPoint.Win.Spread.CellVerticalAlignment.Center) <> 0 Then Exit Try
            '金額型
            If SpdComm.AddNamedStyle_Currency(spdMaster, C_STYLENAME_INTEGER, 0, 0.0, 999999999.0, True, strMsg, True, True, True, FarPoint.Win.Spread.CellHorizontalAlignment.Right, FarPoint.Win.Spread.CellVerticalAlignment.Center, FarPoint.Win.Spread.CellType.LeadingZero.Yes) <> 0 Then Exit Try

            '■列幅の設定
            With spdMaster.ActiveSheet
                '列・行数指定（列数には必ず行選択ヘッダ分の１列を加える）
                .ColumnCount = 111
                ' The grid starts with no rows; rows are added when data is loaded.
                .RowCount = 0
                '----各　列幅設定----
                '行選択ヘッダ(dummy)
                .Columns(0).Visible = False
                'ｺｰﾄﾞ
                With .Columns(2)
                    .Label = "ｺｰﾄﾞ"
                    .Width = 110
                End With
                '名称１
                With .Columns(3)
                    .Label = "名称１"
                    .Width = 290
                End With
                '名称２
                With .Columns(4)
                    .Label = "名称２"
                    .Width = 290
                End With
                '敬称
                With .Columns(5)
                    .Label = "敬称"
                    .Width = 60
                End With
                '略名
                With .Columns(6)
                    .Label = "略名"
                    .Width = 150
                End With
                'カナ
                With .Columns(7)
                    .Label = "カナ"
                    .Width = 180
                End With
                '郵便番号
                With .Columns(8)
                    .Label = "郵便番号"
                    .Width = 70
                End With
                '住所１
                With .Columns(9)
                    .Label = "住所１"
                    .Width = 290
                End With
                '住所２
                With .Columns(10)
                    .Label = "住所２"
                    .Width = 290
                End With
                '電話番号
                With .Columns(11)
                    .Label = "電話番号"
                    .Width = 130
                End With
                'FAX
                With .Columns(12)
                    .Label = "FAX"
                    .Width = 130
                End With
                'ﾒｰﾙ
                With .Columns(13)
                    .Label = "メール"
                    .Width = 200
                End With
                'URL
                With .Columns(14)
                    .Label = "URL"
                    .Width = 200
                End With
                '備考
                With .Columns(15)
                    .Label = "備考"
                    .Width = 290
                End With
                '備考2
                With .Columns(16)
                    .Label = "備考2"
                    .Width = 290
                End With
                '備考3
                With .Columns(17)
                    .Label = "備考3"
                    .Width = 290
                End With
                '得意先区分5
                .ColumnHeader.Cells(0, 98).ColumnSpan = 5
                With .Columns(98)
                    .Label = "得意先区分1～5"
                    .Width = 25
                End With
                .Columns(99).Width = 25
                .Columns(100).Width = 25
                .Columns(101).Width = 25
                .Columns(102).Width = 25
                '事業所ｺｰﾄﾞ戻し
                .Columns(18).Visible = False
                With .Columns(19)
                    .Label = "事業所"
                    .Width = 100
                End With
                '分類
                .ColumnHeader.Cells(0, 96).ColumnSpan = 2
                With .Columns(96)
                    .Label = "得意先分類"
                    .Width = 60
                End With
                .Columns(97).Width = 100
                '担当者
                .ColumnHeader.Cells(0, 20).ColumnSpan = 2
                With .Columns(20)
                    .Label = "営業担当"
                    .Width = 60
                End With
                .Columns(21).Width = 100
                '得意先種別（ｺｰﾄﾞ戻し)
                .Columns(45).Visible = False
                With .Columns(46)
                    .Label = "得意先種別"
                    .Width = 95
                End With
                '地区
                .ColumnHeader.Cells(0, 94).ColumnSpan = 2
                With .Columns(94)
                    .Label = "地区"
                    .Width = 60
                End With
                .Columns(95).Width = 100
                '代金請求先
                .Columns(22).Visible = False
                With .Columns(23)
                    .Label = "請求先として使用"
                    .Width = 100
                End With
                With .Columns(24)
                    .Label = "請求先"
                    .Width = 125
                End With
                '入金グループ
                With .Columns(25)
                    .Label = "入金ｸﾞﾙｰﾌﾟ"
                    .Width = 110
                End With
                '締切形式
                With .Columns(27)
                    .Label = "締切形式"
                    .Width = 300
                End With
                .Columns(26).Visible = False
                .Columns(28).Visible = False
                .Columns(29).Visible = False
                .Columns(30).Visible = False
                .Columns(31).Visible = False
                .Columns(32).Visible = False
                .Columns(33).Visible = False
                .Columns(34).Visible = False
                .Columns(35).Visible = False
                .Columns(36).Visible = False
                .Columns(37).Visible = False
                .Columns(38).Visible = False
                '与信常備終了日
                With .Columns(39)
                    .Label = "与信常備終了日"
                    .Width = 110
                End With
                '与信常備限度額
                With .Columns(40)
                    .Label = "与信常備限度額"
                    .Width = 110
                End With
                With .Columns(41)
                    .Label = "与信臨時終了日"
                    .Width = 120
                End With
                With .Columns(42)
                    .Label = "与信臨時限度額"
                    .Width = 110
                End With
                '出荷先用・非表示
                .Columns(47).Visible = False
                '税処理区分
                With .Columns(48)
                    .Label = "税処理区分"
                    .Width = 110
                End With
                '現行欄非表示
                .Columns(49).Visible = False
                '消費税現掛区分
                With .Columns(50)
                    .Label = "現掛区分"
                    .Width = 100
                End With
                '端数処理区分
                .Columns(51).Visible = False
                With .Columns(52)
                    .Label = "税端数区分"
                    .Width = 90
                End With
                '金額端数処理区分
                .Columns(53).Visible = False
                With .Columns(54)
                    .Label = "金額端数区分"
                    .Width = 95
                End With
                '基準単価用（非表示）
                .Columns(82).Visible = False
                '販売単価種類
                With .Columns(83)
                    .Label = "販売単価種類"
                    .Width = 120
                End With
                '販売単価掛け率
                With .Columns(84)
                    .Label = "販売単価掛率"
                    .Width = 70
                End With
                .Columns(85).Visible = False
                'レンタル単価種類
                With .Columns(86)
                    .Label = "ﾚﾝﾀﾙ単価種類"
                    .Width = 120
                End With
                'レンタル単価掛け率
                With .Columns(87)
                    .Label = "ﾚﾝﾀﾙ単価掛率"
                    .Width = 70
                End With
                .Columns(88).Visible = False
                '納品書区分(ｺｰﾄﾞ戻し)
                With .Columns(89)
                    .Label = "納品書種類"
                    .Width = 85
                End With
                '請求書区分(ｺｰﾄﾞ戻し)
                .Columns(43).Visible = False
                With .Columns(44)
                    .Label = "請求書種類"
                    .Width = 85
                End With
                '運送会社
                .ColumnHeader.Cells(0, 90).ColumnSpan = 2
                With .Columns(90)
                    .Label = "運送会社"
                    .Width = 125
                End With
                .Columns(91).Width = 160
                ' Only visibility changes. The cells still exist, and the lock methods still set
                ' their state.
                If m_canUseUnsou = False Then
                    .Columns(90).Visible = False
                    .Columns(91).Visible = False
                End If
                '送付元
                .ColumnHeader.Cells(0, 92).ColumnSpan = 2
                With .Columns(92)
                    .Label = "送付元"
                    .Width = 125
                End With
                .Columns(93).Width = 160
                If m_canUseSoufu = False Then
                    .Columns(92).Visible = False
                    .Columns(93).Visible = False
                End If
                '手数料負担区分
                .Columns(55).Visible = False
                .ColumnHeader.Cells(0, 56).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Bottom
                With .Columns(56)
                    .Label = "手数料" & vbCrLf & "負担区分"
                    .Width = 85
                End With
                '手形サイト
                With .Columns(57)
                    .Label = "手形ｻｲﾄ"
                    .Width = 60
                End With
                '取引口座
                .ColumnHeader.Cells(0, 58).ColumnSpan = 2
                With .Columns(58)
                    .Label = "取引口座"
                    .Width = 80
                End With
                .Columns(59).Width = 220
                'FB振替
                With .Columns(65)
                    .Label = "振込依頼人名"
                    .Width = 200
                End With
                With .Columns(66)
                    .Label = "FB" & vbCrLf & "振替依頼"
                    .Width = 70
                End With
                .Columns(67).Visible = False
                With .Columns(68)
                    .Label = "引落口座指定"
                    .Width = 140
                End With
                'FB引き落とし
                With .Columns(69)
                    .Label = "引落銀行" & vbCrLf & "ｺｰﾄﾞ"
                    .Width = 70
                End With
                With .Columns(70)
                    .Label = "引落銀行名"
                    .Width = 120
                End With
                With .Columns(71)
                    .Label = "引落支店" & vbCrLf & "ｺｰﾄﾞ"
                    .Width = 70
                End With
                With .Columns(72)
                    .Label = "引落支店名"
                    .Width = 120
                End With
                '金融機関
                .Columns(73).Visible = False
                With .Columns(74)
                    .Label = "引落口座" & vbCrLf & "種別"
                    .Width = 70
                End With
                With .Columns(75)
                    .Label = "引落口座" & vbCrLf & "番号"
                    .Width = 70
                End With
                With .Columns(76)
                    .Label = "引落口座名義"
                    .Width = 180
                End With
                ' At 0 the FB columns are hidden, but SetSpdCellLock_ByLine still locks or unlocks
                ' them per row.
                If AppCore.gunyFB_HIKI_NYUKIN_OPTION = 0 Then
                    .Columns(65).Visible = False
                    .Columns(66).Visible = False
                    .Columns(68).Visible = False
                    .Columns(69).Visible = False
                    .Columns(70).Visible = False
                    .Columns(71).Visible = False
                    .Columns(72).Visible = False
                    .Columns(74).Visible = False
                    .Columns(75).Visible = False
                    .Columns(76).Visible = False
                End If
                '相殺仕入先
                .ColumnHeader.Cells(0, 60).ColumnSpan = 2
                With .Columns(60)
                    .Label = "相殺仕入先"
                    .Width = 110
                End With
                .Columns(61).Width = 140
                '先方担当者
                With .Columns(77)
                    .Label = "先方担当者１"
                    .Width = 150
                End With
                With .Columns(78)
                    .Label = "先方担当者２"
                    .Width = 150
                End With
                With .Columns(79)
                    .Label = "先方担当者３"
                    .Width = 150
                End With
                With .Columns(80)
                    .Label = "先方担当者４"
                    .Width = 150
                End With
                With .Columns(81)
                    .Label = "先方担当者５"
                    .Width = 150
                End With
                '弥生補助科目
                With .Columns(62)
                    .Label = "弥生補助"
                    .Width = 200
                End With
                ' The accounting-link columns follow their flags directly; each is shown only when
                ' its flag is True.
                .Columns(62).Visible = m_canUseYayoi
                '奉行取引先
                With .Columns(63)
                    .Label = "奉行取引先"
                    .Width = 130
                End With
                .Columns(63).Visible = m_canUseBugyo_i
                '大臣補助ｺｰﾄﾞ
                With .Columns(64)
                    .Label = "大臣補助"
                    .Width = 80
                End With
                .Columns(64).Visible = m_canUseDaijin
                'id確認
                .Columns(103).Visible = False
                '使用区分
                With .Columns(104)
                    .Label = "使用区分"
                    .Width = 100
                End With
                With .Columns(105)
                    .Label = "最終請求締切日"
                    .Width = 200
                End With
                With .Columns(106)
                    .Label = "最終請求確定日"
                    .Width = 200
                End With
                'stamp類
                With .Columns(107)
                    .Label = "登録日時"
                    .Width = 140
                End With
                With .Columns(108)
                    .Label = "更新日時"
                    .Width = 140
                End With
                With .Columns(109)
                    .Label = "入力担当者"
                    .Width = 95
                End With
                With .Columns(110)
                    .Label = "更新回数"
                    .Width = 70
                End With


            End With


            '列=0 以外を表示対象とする
            m_chgCol = 0
            ' Column 0 is the hidden dummy header column and column 1 is the delete checkbox;
            ' columns from 2 on hold data.
            m_delCol = 1
            m_cdCol = 2
            m_nmCol = 3
            m_rmCol = 6
            ' Column 107 is the 登録日時 stamp. SetSpdCellLock reads column 107 by its literal number,
            ' so both must move together.
            m_trkCol = 107
            intRtn = 0

        Catch ex As Exception
            'エラー時処理
            Dim Trace As System.Diagnostics.StackTrace = New System.Diagnostics.StackTrace
            ' Frame 0 of a fresh StackTrace is this method, so the message names this method
            ' rather than the line that threw.
            Dim sf As System.Diagnostics.StackFrame = Trace.GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & _
                     sf.GetMethod.ReflectedType.ToString & vbCrLf & _
                     sf.GetMethod.Name
        Finally
            ' The message box shows only when strMsg is not empty, so a failure that sets no text
            ' returns -255 without a message.
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "得意先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return intRtn

    End Function
#End Region

    ''' <summary>スプレッドのセルのロック状態を設定する</summary> 
    ''' <param name="PI_FirstRow">開始行(必須）</param>
    ''' <param name="PI_LastRow">終了行(必須）</param>
    Private Function SetSpdCellLock(ByVal PI_FirstRow As Integer, ByVal PI_LastRow As Integer, ByRef PO_ErrMsg As String) As Integer

        Dim iCol As Integer
        Dim iColL As Integer

        Dim lstLock As New List(Of System.Drawing.Point)
        Dim lstAble As New List(Of System.Drawing.Point)    'ロック状態が決定する時のみ状態を変更する

        ' This is the value returned if an exception occurs or SetSpdCellLock_ByLine fails.
        SetSpdCellLock = -255

        Try
            PO_ErrMsg = ""
            'マスタでコード抜は新規操作領域とする。

            '1.マスタの削除権限がある場合
            If m_kengenDel = True Or spdMaster.ActiveSheet.Cells(PI_FirstRow, 107).Text = "" Then	'新規・分類変更投入行対応
                '1-1.行選択セルの状態を入力可にする。
                SpdComm.SetCellState(spdMaster.ActiveSheet, PI_FirstRow, 1, PI_LastRow, 1, SpdComm.genmCellState.Editable_Skip)
                '1-2.行選択セルを入力可化する。
                spdMaster.ActiveSheet.Cells(PI_FirstRow, 1, PI_LastRow, 1).Locked = False
            Else
                '1-3.行選択セルの状態を入力不可にする。
                SpdComm.SetCellState(spdMaster.ActiveSheet, PI_FirstRow, 1, PI_LastRow, 1, SpdComm.genmCellState.UnEditable_Skip)
                '1-4.行選択セルを入力不可化する。
                spdMaster.ActiveSheet.Cells(PI_FirstRow, 1, PI_LastRow, 1).Locked = True
            End If

            '２.マスタの追加権限、更新権限がある場合
            If (m_kengenAdd = True And spdMaster.ActiveSheet.Cells(PI_FirstRow, 107).Text = "") Or (m_kengenEdt = True And spdMaster.ActiveSheet.Cells(PI_FirstRow, 107).Text <> "") Then	'新規・分類変更投入行対応
                '各セルを入力可に戻す
                SpdComm.SetCellState(spdMaster.ActiveSheet, PI_FirstRow, 2, PI_LastRow, spdMaster.ActiveSheet.ColumnCount - 1, SpdComm.genmCellState.Editable_NoSkip)

                ' A saved row keeps its code cell locked, because the code is the row's key. A new
                ' row leaves the code cell open so it can be typed.
                If spdMaster.ActiveSheet.Cells(PI_FirstRow, 107).Text <> "" Then  '新規・ｺｰﾄﾞ変更投入行対応
                    'ｺｰﾄﾞ
                    SpdComm.SetCellState(spdMaster.ActiveSheet, PI_FirstRow, 2, PI_LastRow, 2, SpdComm.genmCellState.UnEditable_Skip)
                End If

                ' These are name cells filled from the code cell beside them, so they are never
                ' typed directly.
                iCol = 21 '担当者名
                SpdComm.SetCellState(spdMaster.ActiveSheet, PI_FirstRow, iCol, PI_LastRow, iCol, SpdComm.genmCellState.UnEditable_Skip)
                iCol = 97 '分類名
                SpdComm.SetCellState(spdMaster.ActiveSheet, PI_FirstRow, iCol, PI_LastRow, iCol, SpdComm.genmCellState.UnEditable_Skip)
                iCol = 95 '地区
                SpdComm.SetCellState(spdMaster.ActiveSheet, PI_FirstRow, iCol, PI_LastRow, iCol, SpdComm.genmCellState.UnEditable_Skip)
                iCol = 91 '運送会社
                SpdComm.SetCellState(spdMaster.ActiveSheet, PI_FirstRow, iCol, PI_LastRow, iCol, SpdComm.genmCellState.UnEditable_Skip)
                iCol = 93 '送付元
                SpdComm.SetCellState(spdMaster.ActiveSheet, PI_FirstRow, iCol, PI_LastRow, iCol, SpdComm.genmCellState.UnEditable_Skip)
                iCol = 59   '取引口座名
                SpdComm.SetCellState(spdMaster.ActiveSheet, PI_FirstRow, iCol, PI_LastRow, iCol, SpdComm.genmCellState.UnEditable_Skip)
                iCol = 61   '相殺仕入先名
                SpdComm.SetCellState(spdMaster.ActiveSheet, PI_FirstRow, iCol, PI_LastRow, iCol, SpdComm.genmCellState.UnEditable_Skip)

                ' Columns 105 to 110 hold the last billing dates, the stamps, the entry person and
                ' the update count. These are kept by the system and are read-only for every row.
                iCol = 105 '請求締切最終日
                iColL = 110
                SpdComm.SetCellState(spdMaster.ActiveSheet, PI_FirstRow, iCol, PI_LastRow, iColL, SpdComm.genmCellState.UnEditable_Skip)
                ' On failure this returns -255, keeping the message SetSpdCellLock_ByLine put in
                ' PO_ErrMsg.
                If SetSpdCellLock_ByLine(PI_FirstRow, PI_LastRow, PO_ErrMsg) < 0 Then Exit Function
            Else
                '２-3.上記のIFが全てNoのとき、全セルを入力不可化する。
                SpdComm.SetCellState(spdMaster.ActiveSheet, PI_FirstRow, 1, PI_LastRow, spdMaster.ActiveSheet.ColumnCount - 1, SpdComm.genmCellState.UnEditable_Skip)

            End If

            SetSpdCellLock = 0

        Catch ex As Exception
            'エラー時処理
            Dim Trace As System.Diagnostics.StackTrace = New System.Diagnostics.StackTrace
            Dim sf As System.Diagnostics.StackFrame = Trace.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                     sf.GetMethod.ReflectedType.ToString & vbCrLf & _
                     sf.GetMethod.Name
        End Try

    End Function

    Private Function SetSpdCellLock_ByLine(ByVal PI_FirstRow As Integer, ByVal PI_LastRow As Integer, ByRef PO_ErrMsg As String) As Integer

        ' Returns 0 on success and -255 on an exception, with the message in PO_ErrMsg.
        SetSpdCellLock_ByLine = -255

        Dim lstLock As New List(Of System.Drawing.Point)
        Dim lstAble As New List(Of System.Drawing.Point)    'ロック状態が決定する時のみ状態を変更する

        Try
            PO_ErrMsg = ""

            ' The range is inclusive at both ends. If PI_FirstRow is above PI_LastRow, nothing is
            ' added and the method returns 0.
            For i As Integer = PI_FirstRow To PI_LastRow

                'd)請求先が「請求先として使用」の場合
                If CInt(spdMaster.ActiveSheet.Cells(i, 22).Value) = 0 Then
                    lstAble.Add(New System.Drawing.Point(24, i)) '請求先名称１
                    lstLock.Add(New System.Drawing.Point(25, i)) '入金グループ
                    lstLock.Add(New System.Drawing.Point(26, i)) '売掛締区分
                    lstLock.Add(New System.Drawing.Point(27, i)) '売掛締日
                    lstLock.Add(New System.Drawing.Point(43, i)) '請求書区分
                    lstLock.Add(New System.Drawing.Point(44, i)) '請求書種類
                    lstLock.Add(New System.Drawing.Point(53, i)) '端数処理区分
                    lstLock.Add(New System.Drawing.Point(54, i)) '金額処理区分
                    lstLock.Add(New System.Drawing.Point(47, i)) '出荷先
                    lstLock.Add(New System.Drawing.Point(48, i)) '税処理区分
                    lstLock.Add(New System.Drawing.Point(51, i)) '端数処理区分
                    lstLock.Add(New System.Drawing.Point(52, i)) '端数処理区分
                    lstLock.Add(New System.Drawing.Point(49, i)) '消費税現掛区分
                    lstLock.Add(New System.Drawing.Point(50, i)) '消費税現掛区分
                    lstLock.Add(New System.Drawing.Point(45, i)) '得意先種別
                    lstLock.Add(New System.Drawing.Point(46, i)) '得意先種別
                    lstLock.Add(New System.Drawing.Point(55, i)) '手数料負担区分
                    lstLock.Add(New System.Drawing.Point(56, i)) '手数料負担区分
                    lstLock.Add(New System.Drawing.Point(57, i)) '手形サイト
                    lstLock.Add(New System.Drawing.Point(58, i)) '取引口座
                    lstLock.Add(New System.Drawing.Point(59, i)) '取引口座
                    lstLock.Add(New System.Drawing.Point(60, i)) '相殺仕入先
                    lstLock.Add(New System.Drawing.Point(61, i)) '相殺仕入先
                    lstLock.Add(New System.Drawing.Point(62, i)) '弥生補助科目
                    lstLock.Add(New System.Drawing.Point(64, i)) '大臣補助科目
                    lstLock.Add(New System.Drawing.Point(63, i)) '奉行取引先
                    lstLock.Add(New System.Drawing.Point(39, i)) '与信限度額
                    lstLock.Add(New System.Drawing.Point(40, i)) '与信限度額
                    lstLock.Add(New System.Drawing.Point(41, i)) '与信限度額
                    lstLock.Add(New System.Drawing.Point(42, i)) '与信限度額

                    'FB振替
                    lstLock.Add(New System.Drawing.Point(65, i)) 'FB振替
                    ' Column 66 also gets Locked set at once, in addition to the batch
                    ' SetCellState below.
                    spdMaster.ActiveSheet.Cells(i, 66).Locked = True   '振替依頼
                    lstLock.Add(New System.Drawing.Point(66, i)) 'FB振替

                    lstLock.Add(New System.Drawing.Point(68, i)) '引落指定
                    lstLock.Add(New System.Drawing.Point(69, i)) '引落銀行
                    lstLock.Add(New System.Drawing.Point(70, i)) '引落銀行
                    lstLock.Add(New System.Drawing.Point(71, i)) '引落支店
                    lstLock.Add(New System.Drawing.Point(72, i)) '引落支店
                    lstLock.Add(New System.Drawing.Point(73, i)) '引落口座
                    lstLock.Add(New System.Drawing.Point(74, i)) '引落口座
                    lstLock.Add(New System.Drawing.Point(75, i)) '引落口座
                    lstLock.Add(New System.Drawing.Point(76, i)) '引落口座
                Else
                    lstAble.Add(New System.Drawing.Point(25, i)) '入金グループ
                    lstAble.Add(New System.Drawing.Point(26, i)) '売掛締区分
                    lstAble.Add(New System.Drawing.Point(27, i)) '売掛締日
                    lstAble.Add(New System.Drawing.Point(43, i)) '請求書区分
                    lstAble.Add(New System.Drawing.Point(44, i)) '請求書種類
                    lstAble.Add(New System.Drawing.Point(53, i)) '端数処理区分
                    lstAble.Add(New System.Drawing.Point(54, i)) '金額処理区分
                    lstAble.Add(New System.Drawing.Point(47, i)) '出荷先
                    lstAble.Add(New System.Drawing.Point(48, i)) '税処理区分
                    lstAble.Add(New System.Drawing.Point(51, i)) '端数処理区分
                    lstAble.Add(New System.Drawing.Point(52, i)) '端数処理区分
                    lstAble.Add(New System.Drawing.Point(49, i)) '消費税現掛区分
                    lstAble.Add(New System.Drawing.Point(50, i)) '消費税現掛区分
                    lstAble.Add(New System.Drawing.Point(45, i)) '得意先種別
                    lstAble.Add(New System.Drawing.Point(46, i)) '得意先種別
                    lstAble.Add(New System.Drawing.Point(55, i)) '手数料負担区分
                    lstAble.Add(New System.Drawing.Point(56, i)) '手数料負担区分
                    lstAble.Add(New System.Drawing.Point(57, i)) '手形サイト
                    ' Columns 59 and 61 are left out on purpose. They are name cells and stay
                    ' locked from the caller, while their code cells 58 and 60 are opened.
                    lstAble.Add(New System.Drawing.Point(58, i)) '取引口座
                    lstAble.Add(New System.Drawing.Point(60, i)) '相殺仕入先
                    lstAble.Add(New System.Drawing.Point(62, i)) '弥生補助科目
                    lstAble.Add(New System.Drawing.Point(64, i)) '大臣補助科目
                    lstAble.Add(New System.Drawing.Point(63, i)) '奉行取引先
                    lstAble.Add(New System.Drawing.Point(39, i)) '与信限度額
                    lstAble.Add(New System.Drawing.Point(40, i)) '与信限度額
                    lstAble.Add(New System.Drawing.Point(41, i)) '与信限度額
                    lstAble.Add(New System.Drawing.Point(42, i)) '与信限度額

                    'FB依頼
                    lstAble.Add(New System.Drawing.Point(65, i)) 'FB振込依頼人名
                    spdMaster.ActiveSheet.Cells(i, 66).Locked = False   '振替依頼
                    lstAble.Add(New System.Drawing.Point(66, i)) 'FB振替依頼
                    lstAble.Add(New System.Drawing.Point(68, i)) '引落指定

                    ' Hidden column 67 holds the code behind column 68 (引落口座指定). At 0, or when
                    ' empty, the debit bank, branch and account cells 69 to 76 stay locked.
                    If CInt(spdMaster.ActiveSheet.Cells(i, 67).Value) = 0 Then
                        'FB引き落とし
                        lstLock.Add(New System.Drawing.Point(69, i)) '引落銀行
                        lstLock.Add(New System.Drawing.Point(70, i)) '引落銀行
                        lstLock.Add(New System.Drawing.Point(71, i)) '引落支店
                        lstLock.Add(New System.Drawing.Point(72, i)) '引落支店
                        lstLock.Add(New System.Drawing.Point(73, i)) '金融機関
                        lstLock.Add(New System.Drawing.Point(74, i)) '引落口座
                        lstLock.Add(New System.Drawing.Point(75, i)) '引落口座
                        lstLock.Add(New System.Drawing.Point(76, i)) '引落口座
                    Else
                        lstAble.Add(New System.Drawing.Point(69, i)) '引落銀行
                        lstAble.Add(New System.Drawing.Point(70, i)) '引落銀行
                        lstAble.Add(New System.Drawing.Point(71, i)) '引落支店
                        lstAble.Add(New System.Drawing.Point(72, i)) '引落支店
                        lstAble.Add(New System.Drawing.Point(73, i)) '金融機関
                        lstAble.Add(New System.Drawing.Point(74, i)) '引落口座
                        lstAble.Add(New System.Drawing.Point(75, i)) '引落口座
                        lstAble.Add(New System.Drawing.Point(76, i)) '引落口座
                    End If
                    ' In this branch the 請求先 cell is locked, because the billing settings are
                    ' entered on this row instead.
                    lstLock.Add(New System.Drawing.Point(24, i)) '請求先名称１
                End If

            Next

            'ロック対象のセルを入力不可で確定
            For i As Integer = 0 To lstLock.Count - 1
                ' A Point holds the column in X and the row in Y, so X and Y swap places here. All
                ' locks are applied before any unlocks, so a cell in both lists would end up
                ' editable.
                SpdComm.SetCellState(spdMaster.ActiveSheet, lstLock(i).Y, lstLock(i).X, SpdComm.genmCellState.UnEditable_Skip)
            Next

            'ロック解除対象のセルを入力可で確定
            For i As Integer = 0 To lstAble.Count - 1
                SpdComm.SetCellState(spdMaster.ActiveSheet, lstAble(i).Y, lstAble(i).X, SpdComm.genmCellState.Editable_NoSkip)
            Next

            SetSpdCellLock_ByLine = 0

        Catch ex As Exception
            'エラー時処理
            Dim Trace As System.Diagnostics.StackTrace = New System.Diagnostics.StackTrace
            Dim sf As System.Diagnostics.StackFrame = Trace.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                     sf.GetMethod.ReflectedType.ToString & vbCrLf & _
                     sf.GetMethod.Name
        End Try

    End Function


End Class 'CustomerMasterForm
