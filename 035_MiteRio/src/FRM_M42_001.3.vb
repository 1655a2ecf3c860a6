Option Explicit On

Imports FarPoint.Win
Imports FarPoint.Win.Spread

Partial Public Class FRM_M42_001
    Inherits FRM_COM01_001

#Region "定数定義"
#End Region

#Region "フィールド定義"
#End Region

#Region "マスタースプレッド設定処理"
    ''' <summary>
    ''' スプレッドフラグ設定
    ''' </summary>
    Private Function SetSpdDefine() As Integer

        ' Returns 0 once all styles and columns are set. Returns -255 if a style helper returns
        ' non-zero or an exception is raised. Any message is shown in a box before the function
        ' returns.
        Dim rtn As Integer = -255
        Dim W_ErrMsg As String = ""

        Try

            spdMaster.TabStripPolicy = FarPoint.Win.Spread.TabStripPolicy.Always

            'キーマップ変更-------------------------------------------------
            SpdComm.SetFocusIndicator(spdMaster)

            SpdComm.ChangeInputmap(spdMaster)
            spdMaster.SelectionBlockOptions = FarPoint.Win.Spread.SelectionBlockOptions.None
            spdMaster.ActiveSheet.ReferenceStyle = Model.ReferenceStyle.R1C1

            With spdMaster.ActiveSheet.Models.Selection
                .SelectionPolicy = Model.SelectionPolicy.Single
                .SelectionUnit = Model.SelectionUnit.Cell
            End With

            spdMaster.ActiveSheet.OperationMode = Spread.OperationMode.Normal

            ' Each style helper returns non-zero on failure. Exit Try then skips the rest with rtn
            ' still -255, and Finally shows whatever W_ErrMsg holds.
            If SpdComm.AddNamedStyle_CheckBox(spdMaster, C_STYLENAME_DELCHK, W_ErrMsg, False, Spread.CellHorizontalAlignment.Center, Spread.CellVerticalAlignment.Center) <> 0 Then Exit Try '中央寄せ

            If SpdComm.AddNamedStyle_Text(spdMaster, C_STYLENAME_TEXT, W_ErrMsg, 255, True, Spread.CellHorizontalAlignment.Left, Spread.CellVerticalAlignment.Center) <> 0 Then Exit Try

            If SpdComm.AddNamedStyle_Text(spdMaster, C_STYLENAME_TEXT_RIGHT, W_ErrMsg, 255, True, Spread.CellHorizontalAlignment.Right, Spread.CellVerticalAlignment.Center) <> 0 Then Exit Try

            If SpdComm.AddNamedStyle_DateTime(spdMaster, C_STYLENAME_YMD, W_ErrMsg, Spread.CellType.DateTimeFormat.LongDate, True, Spread.CellHorizontalAlignment.Center, Spread.CellVerticalAlignment.Center) <> 0 Then Exit Try

            If SpdComm.AddNamedStyle_Currency(spdMaster, C_STYLENAME_INTEGER, 0, 0, 999999999, True, W_ErrMsg, True, True, True, Spread.CellHorizontalAlignment.Right, Spread.CellVerticalAlignment.Center, Spread.CellType.LeadingZero.Yes) <> 0 Then Exit Try

            With spdMaster.ActiveSheet

                '列数設定
                .ColumnCount = 96
                ' The 96 columns give indexes 0 to 95, and every index used here and in the lock
                ' functions must stay below 96. Setting the row count to 0 drops all rows already
                ' on the sheet.
                .RowCount = 0

                '列設定--------------------------------------------------------- 
                .Columns(0).Visible = False        '操作

                '基本情報列　変更なし
                .Columns(2).Label = "ｺｰﾄﾞ"
                .Columns(2).Width = 110
                .Columns(3).Label = "名称１"
                .Columns(3).Width = 290
                .Columns(4).Label = "名称２"
                .Columns(4).Width = 290
                .Columns(5).Label = "敬称"
                .Columns(5).Width = 60
                .Columns(6).Label = "略名"
                .Columns(6).Width = 150
                .Columns(7).Label = "カナ"
                .Columns(7).Width = 180
                .Columns(8).Label = "郵便番号"
                .Columns(8).Width = 70
                .Columns(9).Label = "住所１"
                .Columns(9).Width = 290
                .Columns(10).Label = "住所２"
                .Columns(10).Width = 290
                .Columns(11).Label = "電話番号"
                .Columns(11).Width = 130
                .Columns(12).Label = "FAX"
                .Columns(12).Width = 130
                .Columns(13).Label = "メール"
                .Columns(13).Width = 200
                .Columns(14).Label = "URL"
                .Columns(14).Width = 200
                .Columns(15).Label = "備考"
                .Columns(15).Width = 290
                .Columns(16).Label = "備考2"
                .Columns(16).Width = 290
                .Columns(17).Label = "備考3"
                .Columns(17).Width = 290

                '仕入先区分
                .ColumnHeader.Cells(0, 18).ColumnSpan = 5
                ' Five 25-wide columns give 125 in all under one header label.
                .Columns(18).Label = "仕入先区分1～5"
                .Columns(18).Width = 25
                .Columns(19).Width = 25
                .Columns(20).Width = 25
                .Columns(21).Width = 25
                .Columns(22).Width = 25

                '検索事業所ＣＤ 非表示でよい

                .Columns(23).Visible = False '自取引先区分
                .Columns(24).Label = "事業所"
                .Columns(24).Width = 100

                '仕入先分類
                .ColumnHeader.Cells(0, 25).ColumnSpan = 2
                ' The header spans the code column (25) and the name column (26). The same pairing
                ' is used at 27/28, 31/32, 62/63 and 64/65.
                .Columns(25).Label = "仕入先分類"
                .Columns(25).Width = 60
                .Columns(26).Width = 100

                '営業担当
                .ColumnHeader.Cells(0, 27).ColumnSpan = 2
                .Columns(27).Label = "営業担当"
                .Columns(27).Width = 60
                .Columns(28).Width = 100

                .Columns(29).Visible = False '仕入先種別
                .Columns(30).Label = "仕入先種別"
                .Columns(30).Width = 95

                '地区
                .ColumnHeader.Cells(0, 31).ColumnSpan = 2
                .Columns(31).Label = "地区"
                .Columns(31).Width = 60
                .Columns(32).Width = 100

                .Columns(33).Visible = False
                .Columns(34).Label = "支払先として使用"
                .Columns(34).Width = 100
                .Columns(35).Label = "支払先"
                .Columns(35).Width = 125
                .Columns(37).Label = "締切形式"
                .Columns(37).Width = 300
                .Columns(36).Visible = False
                .Columns(38).Visible = False
                .Columns(39).Visible = False
                .Columns(40).Visible = False
                .Columns(41).Visible = False
                .Columns(42).Visible = False
                .Columns(43).Visible = False
                .Columns(44).Label = "税処理区分"
                .Columns(44).Width = 110
                .Columns(45).Visible = False
                .Columns(46).Label = "現掛区分"
                .Columns(46).Width = 100
                .Columns(47).Visible = False
                .Columns(48).Label = "税端数区分"
                .Columns(48).Width = 90
                .Columns(49).Visible = False
                .Columns(50).Label = "金額端数区分"
                .Columns(50).Width = 95
                .Columns(51).Visible = False
                .Columns(52).Label = "販売単価種類"
                .Columns(52).Width = 120
                .Columns(53).Label = "販売単価掛率"
                .Columns(53).Width = 70
                .Columns(54).Visible = False
                .Columns(55).Label = "ﾚﾝﾀﾙ単価種類"
                .Columns(55).Width = 120
                .Columns(56).Label = "ﾚﾝﾀﾙ単価掛率"
                .Columns(56).Width = 70
                .Columns(57).Visible = False
                .Columns(58).Label = "注文書種類"
                .Columns(58).Width = 85
                .Columns(59).Visible = False
                .ColumnHeader.Cells(0, 60).VerticalAlignment = Spread.CellVerticalAlignment.Bottom
                .Columns(60).Label = "手数料" & vbCrLf & "負担区分"
                .Columns(60).Width = 85
                .Columns(61).Label = "手形ｻｲﾄ"
                .Columns(61).Width = 60

                .ColumnHeader.Cells(0, 62).ColumnSpan = 2
                .Columns(62).Label = "取引口座"
                .Columns(62).Width = 80
                .Columns(63).Width = 220

                '相殺得意先
                .ColumnHeader.Cells(0, 64).ColumnSpan = 2
                .Columns(64).Label = "相殺得意先"
                .Columns(64).Width = 110
                .Columns(65).Width = 140

                ' Labels and widths are set in both branches, so the three accounting-software
                ' columns keep their headings even while hidden. With gunyKAIKEI_SOFT at 0 they
                ' stay hidden whatever the m_canUse flags hold.
                If gunyKAIKEI_SOFT <> 0 Then
                    .Columns(66).Label = "弥生補助"
                    .Columns(66).Width = 200
                    .Columns(66).Visible = m_canUseYayoi
                    .Columns(67).Label = "大臣補助"
                    .Columns(67).Width = 80
                    .Columns(67).Visible = m_canUseDaijin
                    .Columns(68).Label = "奉行取引先"
                    .Columns(68).Width = 130
                    .Columns(68).Visible = m_canUseBugyo_i
                Else
                    .Columns(66).Label = "弥生補助"
                    .Columns(66).Width = 200
                    .Columns(66).Visible = False
                    .Columns(67).Label = "大臣補助"
                    .Columns(67).Width = 80
                    .Columns(67).Visible = False
                    .Columns(68).Label = "奉行取引先"
                    .Columns(68).Width = 130
                    .Columns(68).Visible = False
                End If

                .Columns(69).Visible = False
                .Columns(70).Label = "使用区分"
                .Columns(70).Width = 100

                'FB設定--------------------------------------------------------- 
                If gunyMIHARAI_OPTION = FKDef.genmMiharaiOption.Ari Then
                    .Columns(71).Visible = False
                    .Columns(72).Label = "FB作成区分"
                    .Columns(72).Width = 100
                    .Columns(73).Label = "FB取引銀行番号"
                    .Columns(73).Width = 80
                    .Columns(74).Label = "FB銀行名"
                    .Columns(74).Width = 220
                    .Columns(75).Label = "FB銀行カナ"
                    .Columns(75).Width = 120
                    .Columns(76).Label = "FB銀行支店番号"
                    .Columns(76).Width = 80
                    .Columns(77).Label = "FB銀行支店名"
                    .Columns(77).Width = 220
                    .Columns(78).Label = "FB銀行支店カナ"
                    .Columns(78).Width = 120
                    .Columns(79).Label = "FB口座番号"
                    .Columns(79).Width = 100
                    .Columns(80).Visible = False
                    .Columns(81).Label = "FB口座種別"
                    .Columns(81).Width = 100
                    .Columns(82).Label = "FB口座名義カナ"
                    .Columns(82).Width = 120
                    .Columns(83).Visible = False
                    .Columns(84).Label = "自社口座との関係"
                    .Columns(84).Width = 120
                    .Columns(85).Visible = False
                    .Columns(86).Label = "FB手数料計算区分"
                    .Columns(86).Width = 120
                    .Columns(87).Label = "FB手数料"
                    .Columns(87).Width = 100
                    .Columns(88).Visible = False
                    .Columns(89).Label = "FB振込方法"
                    .Columns(89).Width = 100

                Else
                    .Columns(71).Visible = False
                    .Columns(72).Visible = False
                    .Columns(72).Visible = False
                    .Columns(73).Visible = False
                    .Columns(74).Visible = False
                    .Columns(75).Visible = False
                    .Columns(76).Visible = False
                    .Columns(77).Visible = False
                    .Columns(78).Visible = False
                    .Columns(79).Visible = False
                    .Columns(80).Visible = False
                    .Columns(81).Visible = False
                    .Columns(82).Visible = False
                    .Columns(83).Visible = False
                    .Columns(84).Visible = False
                    .Columns(85).Visible = False
                    .Columns(86).Visible = False
                    .Columns(87).Visible = False
                    .Columns(88).Visible = False
                    .Columns(89).Visible = False

                End If
                '--------------------------------------------------------- FB設定

                '最終支払締切日
                .Columns(90).Label = "最終支払締切日"
                .Columns(90).Width = 200
                .Columns(91).Label = "使用頻度"
                .Columns(91).Width = 50
                .Columns(92).Label = "登録日時"
                .Columns(92).Width = 140
                .Columns(93).Label = "更新日時"
                .Columns(93).Width = 140
                .Columns(94).Label = "入力担当者"
                .Columns(94).Width = 95
                .Columns(95).Label = "更新回数"
                .Columns(95).Width = 70

            End With

            ' These indexes must match the layout above. m_trkCol is 92, the same column
            ' SetSpdCellLock reads to tell new rows from saved ones.
            m_chgCol = 0
            m_delCol = 1
            m_cdCol = 2
            m_nmCol = 3
            m_rmCol = 6

            m_trkCol = 92

            rtn = 0

        Catch ex As Exception
            ' Frame 0 is this method, so the message names the form class and this function.
            Dim st As New StackTrace()
            W_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf &
                st.GetFrame(0).GetMethod.Name
        Finally
            If W_ErrMsg <> "" Then
                MessageBox.Show(W_ErrMsg, "仕入先登録",
                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return rtn
    End Function


#End Region    'マスタースプレッド設定処理

#Region "マスタースプレッドロック条件"
    '----------------------------------------------------
    '　関　数　名：SpdCellLock
    '　機能概要　：テーブル構造に応じたスプレッドの列ロック制御を行う
    '　備　　　考
    '----------------------------------------------------
    Private Function SetSpdCellLock(ByVal PI_FirstRow As Integer, ByVal PI_LastRow As Integer, ByRef PO_ErrMsg As String) As Integer

        Dim rtn As Integer = -255

        Dim W_sCol As Integer
        Dim W_eCol As Integer 'Integer
        Dim W_Readonly As New List(Of Point)
        Dim W_Editable As New List(Of Point)

        Try

            PO_ErrMsg = ""

            ' Column 92 (登録日時) is empty only on a row that has not been saved yet, so it tells new
            ' rows from existing ones. Only PI_FirstRow is checked, and every row from PI_FirstRow
            ' to PI_LastRow gets the state that row earns. Callers must pass ranges that are all
            ' new or all existing.
            If m_kengenDel = True Or spdMaster.ActiveSheet.Cells(PI_FirstRow, 92).Text = "" Then

                ' The delete check column opens for users with the delete right and for every
                ' unsaved row. The no-rights branch at the end may still lock it again.
                SpdComm.SetCellState(spdMaster.ActiveSheet, PI_FirstRow, 1, PI_LastRow, 1, SpdComm.genmCellState.Editable_Skip)
                spdMaster.ActiveSheet.Cells(PI_FirstRow, 1, PI_LastRow, 1).Locked = False
            Else
                SpdComm.SetCellState(spdMaster.ActiveSheet, PI_FirstRow, 1, PI_LastRow, 1, SpdComm.genmCellState.UnEditable_Skip)
                spdMaster.ActiveSheet.Cells(PI_FirstRow, 1, PI_LastRow, 1).Locked = True
            End If


            ' A new row needs the add right and an existing row needs the edit right. The whole
            ' row from column 2 to the last column (95) is opened first, and each SetCellState
            ' below overrides part of it, so the specific locks must stay after this call.
            If (m_kengenAdd = True And spdMaster.ActiveSheet.Cells(PI_FirstRow, 92).Text = "") Or
            (m_kengenEdt = True And spdMaster.ActiveSheet.Cells(PI_FirstRow, 92).Text <> "") Then
                SpdComm.SetCellState(spdMaster.ActiveSheet, PI_FirstRow, 2, PI_LastRow, spdMaster.ActiveSheet.ColumnCount - 1, SpdComm.genmCellState.Editable_NoSkip)
                'データがある場合
                If spdMaster.ActiveSheet.Cells(PI_FirstRow, 92).Text <> "" Then
                    ' An existing row keeps its code (column 2) locked, so a code can be typed
                    ' only on a new row.
                    SpdComm.SetCellState(spdMaster.ActiveSheet, PI_FirstRow, 2, PI_LastRow, 2, SpdComm.genmCellState.UnEditable_Skip)
                End If
                '営業担当名ロック
                W_sCol = 28
                SpdComm.SetCellState(spdMaster.ActiveSheet, PI_FirstRow, W_sCol, PI_LastRow, W_sCol, SpdComm.genmCellState.UnEditable_Skip)
                '仕入先分類2ロック
                W_sCol = 26
                SpdComm.SetCellState(spdMaster.ActiveSheet, PI_FirstRow, W_sCol, PI_LastRow, W_sCol, SpdComm.genmCellState.UnEditable_Skip)
                '地区ロック
                W_sCol = 32
                SpdComm.SetCellState(spdMaster.ActiveSheet, PI_FirstRow, W_sCol, PI_LastRow, W_sCol, SpdComm.genmCellState.UnEditable_Skip)
                '取引口座名ロック
                W_sCol = 63
                SpdComm.SetCellState(spdMaster.ActiveSheet, PI_FirstRow, W_sCol, PI_LastRow, W_sCol, SpdComm.genmCellState.UnEditable_Skip)
                '相殺得意先名ロック
                W_sCol = 65
                SpdComm.SetCellState(spdMaster.ActiveSheet, PI_FirstRow, W_sCol, PI_LastRow, W_sCol, SpdComm.genmCellState.UnEditable_Skip)
                ' Columns 90 to 95 (final payment closing date, usage frequency, registration and
                ' update times, input user, update count) are read-only on every editable row.
                W_sCol = 90   '最終支払締切日
                W_eCol = 95   'トラックレコード除く
                SpdComm.SetCellState(spdMaster.ActiveSheet, PI_FirstRow, W_sCol, PI_LastRow, W_eCol, SpdComm.genmCellState.UnEditable_Skip)

                'ByLine処理
                If SetSpdCellLock_SihskIzon(PI_FirstRow, PI_LastRow, PO_ErrMsg) < 0 Then Exit Try
                If SetSpdCellLock_ByLine_Tesu(PI_FirstRow, PI_LastRow, PO_ErrMsg) < 0 Then Exit Try
                If SetSpdCellLock_ByLine_FBTesu(PI_FirstRow, PI_LastRow, PO_ErrMsg) < 0 Then Exit Try
            Else
                '更新権なしの場合
                SpdComm.SetCellState(spdMaster.ActiveSheet, PI_FirstRow, 1, PI_LastRow, spdMaster.ActiveSheet.ColumnCount - 1, SpdComm.genmCellState.UnEditable_Skip)
            End If

            rtn = 0

        Catch ex As Exception
            ' Frame 0 is SetSpdCellLock itself, so a failure inside a called helper that throws is
            ' reported under that helper's own name only if the helper catches it.
            Dim st As New StackTrace()
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                            st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf &
                            st.GetFrame(0).GetMethod.Name
        End Try

        Return rtn
    End Function
    '----------------------------------------------------
    '　関　数　名：SpdCellLock_SihskIzon
    '　機能概要　：仕入先手数等のロック制御を行う
    '　備　　　考
    '----------------------------------------------------
    Private Function SetSpdCellLock_SihskIzon(ByVal PI_FirstRow As Integer, ByVal PI_LastRow As Integer, ByRef PO_ErrMsg As String) As Integer

        Dim rtn As Integer = -255
        Dim W_Readonly As New List(Of Point)
        Dim W_Editable As New List(Of Point)

        Try

            PO_ErrMsg = ""

            ' The range includes PI_LastRow. If PI_LastRow is below PI_FirstRow, nothing is
            ' collected and 0 is returned.
            For row As Integer = PI_FirstRow To PI_LastRow

                ' Column 33 is a hidden flag. At 0 only the payment code (35) opens, and the
                ' payment, accounting-software and FB columns lock. Any other value reverses this.
                ' CInt of an empty cell gives 0, so a blank flag behaves like 0. A non-numeric
                ' value throws, and the function returns -255.
                If CInt(spdMaster.ActiveSheet.Cells(row, 33).Value) = 0 Then
                    W_Editable.Add(New System.Drawing.Point(35, row))   '支払先コード
                    W_Readonly.Add(New System.Drawing.Point(36, row))   '支払先名
                    W_Readonly.Add(New System.Drawing.Point(37, row))   '締切形式
                    W_Readonly.Add(New System.Drawing.Point(29, row))   '仕入先種別
                    W_Readonly.Add(New System.Drawing.Point(30, row))   'ブランチコード
                    W_Readonly.Add(New System.Drawing.Point(64, row))   '相殺得意先コード
                    W_Readonly.Add(New System.Drawing.Point(66, row))   '会計ソフト連動（弥生補助科目コード）
                    W_Readonly.Add(New System.Drawing.Point(68, row))   '会計ソフト連動（奉行取引先コード）
                    W_Readonly.Add(New System.Drawing.Point(67, row))   '会計ソフト連動（大臣補助科目コード）
                    W_Readonly.Add(New System.Drawing.Point(71, row))   '振込人番号
                    W_Readonly.Add(New System.Drawing.Point(72, row))   'FB作成区分
                    W_Readonly.Add(New System.Drawing.Point(73, row))   'FB振込銀行番号
                    W_Readonly.Add(New System.Drawing.Point(74, row))   'FB銀行名
                    W_Readonly.Add(New System.Drawing.Point(75, row))   'FB銀行カナ
                    W_Readonly.Add(New System.Drawing.Point(76, row))   'FB支店番号
                    W_Readonly.Add(New System.Drawing.Point(77, row))   'FB支店名
                    W_Readonly.Add(New System.Drawing.Point(78, row))   'FB支店カナ
                    W_Readonly.Add(New System.Drawing.Point(79, row))   'FB口座番号
                    W_Readonly.Add(New System.Drawing.Point(80, row))   'FB当座口座番号
                    W_Readonly.Add(New System.Drawing.Point(81, row))   'FB口座種別
                    W_Readonly.Add(New System.Drawing.Point(82, row))   'FB口座カナ名
                    W_Readonly.Add(New System.Drawing.Point(83, row))   '自社口座との関係
                    W_Readonly.Add(New System.Drawing.Point(84, row))   'FB銀行手数料扱い区分
                    W_Readonly.Add(New System.Drawing.Point(85, row))   'FB手数料負担区分
                    W_Readonly.Add(New System.Drawing.Point(86, row))   'FB銀行手数料計算区分
                    W_Readonly.Add(New System.Drawing.Point(87, row))   'FB銀行手数料
                    W_Readonly.Add(New System.Drawing.Point(88, row))   'FB自行内扱い手数料
                    W_Readonly.Add(New System.Drawing.Point(89, row))   'FB新幹線料金

                Else
                    W_Editable.Add(New System.Drawing.Point(36, row))   '支払先名
                    W_Editable.Add(New System.Drawing.Point(37, row))   '締切形式
                    W_Editable.Add(New System.Drawing.Point(29, row))   '仕入先種別
                    W_Editable.Add(New System.Drawing.Point(30, row))   'ブランチコード
                    W_Editable.Add(New System.Drawing.Point(64, row))   '相殺得意先コード
                    W_Editable.Add(New System.Drawing.Point(66, row))   '会計ソフト連動（弥生補助科目コード）
                    W_Editable.Add(New System.Drawing.Point(68, row))   '会計ソフト連動（奉行取引先コード）
                    W_Editable.Add(New System.Drawing.Point(67, row))   '会計ソフト連動（大臣補助科目コード）
                    W_Editable.Add(New System.Drawing.Point(71, row))   '振込人番号
                    W_Editable.Add(New System.Drawing.Point(72, row))   'FB作成区分
                    W_Editable.Add(New System.Drawing.Point(73, row))   'FB振込銀行番号
                    W_Editable.Add(New System.Drawing.Point(74, row))   'FB銀行名
                    W_Editable.Add(New System.Drawing.Point(75, row))   'FB銀行カナ
                    W_Editable.Add(New System.Drawing.Point(76, row))   'FB支店番号
                    W_Editable.Add(New System.Drawing.Point(77, row))   'FB支店名
                    W_Editable.Add(New System.Drawing.Point(78, row))   'FB支店カナ
                    W_Editable.Add(New System.Drawing.Point(79, row))   'FB口座番号
                    W_Editable.Add(New System.Drawing.Point(80, row))   'FB当座口座番号
                    W_Editable.Add(New System.Drawing.Point(81, row))   'FB口座種別
                    W_Editable.Add(New System.Drawing.Point(82, row))   'FB口座カナ名
                    W_Editable.Add(New System.Drawing.Point(83, row))   '自社口座との関係
                    W_Editable.Add(New System.Drawing.Point(84, row))   'FB銀行手数料扱い区分
                    W_Editable.Add(New System.Drawing.Point(85, row))   'FB手数料負担区分
                    W_Editable.Add(New System.Drawing.Point(86, row))   'FB銀行手数料計算区分
                    W_Editable.Add(New System.Drawing.Point(87, row))   'FB銀行手数料
                    W_Editable.Add(New System.Drawing.Point(88, row))   'FB自行内扱い手数料
                    W_Editable.Add(New System.Drawing.Point(89, row))   'FB新幹線料金

                    W_Readonly.Add(New System.Drawing.Point(35, row))   '支払先コード

                End If
            Next

            ' Each Point holds X = column and Y = row. Read-only cells are applied before editable
            ' ones, so a cell placed in both lists would end up editable.
            For i1 As Integer = 0 To W_Readonly.Count - 1
                SpdComm.SetCellState(spdMaster.ActiveSheet, W_Readonly(i1).Y, W_Readonly(i1).X, SpdComm.genmCellState.UnEditable_Skip)
            Next

            For i1 As Integer = 0 To W_Editable.Count - 1
                SpdComm.SetCellState(spdMaster.ActiveSheet, W_Editable(i1).Y, W_Editable(i1).X, SpdComm.genmCellState.Editable_NoSkip)
            Next

            rtn = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                            st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf &
                            st.GetFrame(0).GetMethod.Name
        End Try

        Return rtn
    End Function
    '----------------------------------------------------
    '　関　数　名：SetSpdCellLock_ByLine_Tesu
    '　機能概要　：スプレッドのロック制御　手数料科目
    '　備　　　考：１行単位で制御
    '----------------------------------------------------
    Private Function SetSpdCellLock_ByLine_Tesu(ByVal PI_FirstRow As Integer, ByVal PI_LastRow As Integer, ByRef PO_ErrMsg As String) As Integer

        Dim rtn As Integer = -255
        Dim W_Readonly As New List(Of Point)
        Dim W_Editable As New List(Of Point)

        Try

            PO_ErrMsg = ""

            For row As Integer = PI_FirstRow To PI_LastRow
                ' Only rows flagged exactly 1 in column 33 are changed. Rows at 0 keep the locks
                ' SetSpdCellLock_SihskIzon gave columns 85 to 87. Rows with any other value keep
                ' them editable.
                If CInt(spdMaster.ActiveSheet.Cells(row, 33).Value) = 1 Then
                    ' At 0 in column 59, columns 85 to 87 all lock. A blank cell also converts to
                    ' 0 through CInt and locks them the same way.
                    If CInt(spdMaster.ActiveSheet.Cells(row, 59).Value) = 0 Then
                        '手数料科目が空白の場合
                        W_Readonly.Add(New System.Drawing.Point(85, row))
                        W_Readonly.Add(New System.Drawing.Point(86, row))
                        W_Readonly.Add(New System.Drawing.Point(87, row))
                    Else
                        '手数料科目がある場合
                        If CInt(spdMaster.ActiveSheet.Cells(row, 85).Value) = 0 Then
                            '手数料負担区分が得意先の場合
                            W_Editable.Add(New System.Drawing.Point(85, row))
                            W_Editable.Add(New System.Drawing.Point(86, row))
                            W_Readonly.Add(New System.Drawing.Point(87, row))
                        Else
                            '手数料負担区分が自社の場合
                            W_Editable.Add(New System.Drawing.Point(85, row))
                            W_Editable.Add(New System.Drawing.Point(86, row))
                            W_Editable.Add(New System.Drawing.Point(87, row))
                        End If
                    End If
                End If
            Next

            For i1 As Integer = 0 To W_Readonly.Count - 1
                SpdComm.SetCellState(spdMaster.ActiveSheet, W_Readonly(i1).Y, W_Readonly(i1).X, SpdComm.genmCellState.UnEditable_Skip)
            Next

            For i1 As Integer = 0 To W_Editable.Count - 1
                SpdComm.SetCellState(spdMaster.ActiveSheet, W_Editable(i1).Y, W_Editable(i1).X, SpdComm.genmCellState.Editable_NoSkip)
            Next

            rtn = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                            st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf &
                            st.GetFrame(0).GetMethod.Name
        End Try

        Return rtn
    End Function
#End Region    'マスタースプレッドロック条件


End Class
