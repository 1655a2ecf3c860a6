' Sets up the product master grid `spdMaster` and decides which of its cells a user may edit.
' `SetSpdDefine` first sets the grid's selection and input behaviour and registers named cell
' styles through `SpdComm`. It then lays out 101 columns, whose labels, widths and visibility
' partly depend on global option flags. It records key column indexes in the `m_*Col` fields and
' fills two column lists in `MDL_M52_Main`, split by whether each column ended up visible.
' `SetSpdCellLock` is applied to a range of rows and relies on that same fixed layout, for example
' column 97 and columns 97–100. It combines the text of column 97 with the `m_kengenDel`,
' `m_kengenAdd` and `m_kengenEdt` flags to lock or unlock cells, then hands over to
' `SetSpdCellLock_ByVal`. Both functions return 0 on success and -255 on failure.
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.Model

Partial Public Class ProductMasterForm
    Inherits FRM_COM01_001

    '定数

#Region "初期処理関連"
    ''' <summary>
    ''' スプレッド初期処理
    ''' </summary>
    ''' <returns>0=正常、0以外=異常</returns>
    Private Function SetSpdDefine() As Integer
        ' Collects the error text; whenever it is non-empty when the Finally block runs, it is
        ' shown to the user in a message box.
        Dim strMsg As String = ""
        ' Stays -255 until every step has finished, so each early Return inside the Try and any
        ' exception report failure to the caller.
        Dim lngRtn As Integer = -255    'リターン値

        Try

            '初期処理の開始
            With spdMaster
                ' The sheet tab strip is shown at all times, not only when the workbook has
                ' several sheets.
                .TabStripPolicy = FarPoint.Win.Spread.TabStripPolicy.Always

                'フォーカスインジゲーター
                Call SpdComm.SetFocusIndicator(spdMaster)

                '入力モード
                Call SpdComm.ChangeInputmap(spdMaster)

                ' Block selection is turned off; together with the single-cell selection policy
                ' below, the user can only select one cell at a time.
                .SelectionBlockOptions = FarPoint.Win.Spread.SelectionBlockOptions.None

                ' Formulas and cell references on the active sheet use row/column numbering
                ' instead of A1 letters.
                .ActiveSheet.ReferenceStyle = ReferenceStyle.R1C1   '参照形式は、R1C1形式
                With .ActiveSheet.Models.Selection
                    .SelectionPolicy = SelectionPolicy.Single
                    .SelectionUnit = SelectionUnit.Cell
                End With

                ' Normal mode lets cells be edited in place; which cells may actually be edited is
                ' decided per row by SetSpdCellLock.
                .ActiveSheet.OperationMode = FarPoint.Win.Spread.OperationMode.Normal

                '共通部分のセットアップ
                If SpdComm.AddNamedStyle_CheckBox(spdMaster, C_STYLENAME_DELCHK, strMsg, False, CellHorizontalAlignment.Center, CellVerticalAlignment.Center) <> 0 Then Return lngRtn                       '名前付きスタイル設定（チェックボックス）
                If SpdComm.AddNamedStyle_Text(spdMaster, C_STYLENAME_TEXT, strMsg, 255, True, CellHorizontalAlignment.Left, CellVerticalAlignment.Center) <> 0 Then Return lngRtn                                      '名前付きスタイル設定（テキスト）
                If SpdComm.AddNamedStyle_Text(spdMaster, C_STYLENAME_TEXT_RIGHT, strMsg, 255, True, CellHorizontalAlignment.Right, CellVerticalAlignment.Center) <> 0 Then Return lngRtn                        '名前付きスタイル設定（テキスト右寄せ）
                If SpdComm.AddNamedStyle_Text(spdMaster, C_STYLENAME_TEXT_MULTILINE, strMsg, 255, True, CellHorizontalAlignment.Left, CellVerticalAlignment.Center) <> 0 Then Return lngRtn                  '名前付きスタイル設定（複数行テキスト）
                ' The multiline style is registered with the same arguments as the plain text
                ' style and only adjusted here: it aligns to the top and its text cell type allows
                ' line breaks. If the style's cell type is not a TextCellType, the DirectCast
                ' throws and the Catch block reports it.
                With .NamedStyles.Find(C_STYLENAME_TEXT_MULTILINE)      '名前付きスタイルの微調整（複数行テキスト）
                    .VerticalAlignment = CellVerticalAlignment.Top
                    DirectCast(.CellType, FarPoint.Win.Spread.CellType.TextCellType).Multiline = True
                End With
                If SpdComm.AddNamedStyle_DateTime(spdMaster, C_STYLENAME_YMD, strMsg, FarPoint.Win.Spread.CellType.DateTimeFormat.LongDate, True, CellHorizontalAlignment.Center, CellVerticalAlignment.Center) <> 0 Then Return lngRtn    '名前付きスタイル設定（年月日）
                ' All currency styles share a minimum of 0.0 and differ in their upper bounds:
                ' 999999999 here and for SYUTOKU_KIN and TANKA, 999999 for IRISUR, 9999999 for SUR
                ' and JUR, and 999 for TAIYONEN.
                If SpdComm.AddNamedStyle_Currency(spdMaster, C_STYLENAME_INTEGER, 0, 0.0, 999999999, True, strMsg, True, True, True, CellHorizontalAlignment.Right, CellVerticalAlignment.Center, FarPoint.Win.Spread.CellType.LeadingZero.Yes) <> 0 Then Return lngRtn
                If SpdComm.AddNamedStyle_Currency(spdMaster, C_STYLENAME_IRISUR, 0, 0.0, 999999, True, strMsg, True, True, True, CellHorizontalAlignment.Right, CellVerticalAlignment.Center, FarPoint.Win.Spread.CellType.LeadingZero.Yes) <> 0 Then Return lngRtn
                ' For SUR, JUR and TANKA the third argument comes from the globals
                ' gKetaSUR_SYOSU_DISP, gKetaJUR_SYOSU_DISP and gKetaTANKA_SYOSU_DISP instead of a
                ' literal 0, so these styles depend on values set before this runs.
                If SpdComm.AddNamedStyle_Currency(spdMaster, C_STYLENAME_SUR, gKetaSUR_SYOSU_DISP, 0.0, 9999999, True, strMsg, True, True, True, CellHorizontalAlignment.Right, CellVerticalAlignment.Center, FarPoint.Win.Spread.CellType.LeadingZero.Yes) <> 0 Then Return lngRtn
                If SpdComm.AddNamedStyle_Currency(spdMaster, C_STYLENAME_JUR, gKetaJUR_SYOSU_DISP, 0.0, 9999999, True, strMsg, True, True, True, CellHorizontalAlignment.Right, CellVerticalAlignment.Center, FarPoint.Win.Spread.CellType.LeadingZero.Yes) <> 0 Then Return lngRtn
                If SpdComm.AddNamedStyle_Currency(spdMaster, C_STYLENAME_SYUTOKU_KIN, 0, 0.0, 999999999, True, strMsg, True, True, True, CellHorizontalAlignment.Right, CellVerticalAlignment.Center, FarPoint.Win.Spread.CellType.LeadingZero.Yes) <> 0 Then Return lngRtn
                If SpdComm.AddNamedStyle_Currency(spdMaster, C_STYLENAME_TAIYONEN, 0, 0.0, 999, True, strMsg, True, True, True, CellHorizontalAlignment.Right, CellVerticalAlignment.Center, FarPoint.Win.Spread.CellType.LeadingZero.Yes) <> 0 Then Return lngRtn
                If SpdComm.AddNamedStyle_Currency(spdMaster, C_STYLENAME_TANKA, gKetaTANKA_SYOSU_DISP, 0.0, 999999999, True, strMsg, True, True, True, CellHorizontalAlignment.Right, CellVerticalAlignment.Center, FarPoint.Win.Spread.CellType.LeadingZero.Yes) <> 0 Then Return lngRtn

                'スプレッドの項目設定
                With .ActiveSheet
                    ' 101 columns give indexes 0 to 100. The column loop below, the m_trkCol value
                    ' and the hard-coded indexes 97–100 in SetSpdCellLock all depend on this
                    ' count.
                    .ColumnCount = 101                                  '列数
                    ' The grid starts with no rows; rows are added separately, and SetSpdCellLock
                    ' is then applied to them.
                    .RowCount = 0                                       '行数

                    ' Columns 0 and 1 hold data the user does not see; m_chgCol below points at
                    ' column 0.
                    .Columns(0).Visible = False                         '行番号
                    .Columns(1).Visible = False                         '行状態


                    With .Columns(2)
                        .Label = "削除"
                        .Width = 40
                    End With
                    With .Columns(3)
                        .Label = "ｺｰﾄﾞ"
                        .Width = 110
                    End With
                    With .Columns(4)
                        .Label = "品名"
                        .Width = 300
                    End With
                    With .Columns(5)
                        ' The header text comes from the global gstrKIKAKU_TITLE, so it follows
                        ' whatever that value holds at setup time.
                        .Label = gstrKIKAKU_TITLE
                        .Width = 150
                    End With

                    With .Columns(6)
                        .Label = "カナ"
                        .Width = 300
                    End With
                    With .Columns(7)
                        .Label = "略名"
                        .Width = 150
                    End With
                    .Columns(8).Visible = False '備考1
                    '商品種別設定
                    With .Columns(9)
                        .Label = "商品種別"
                        .Width = 70
                    End With
                    ' The header cell of column 10 spans two columns, so code column 10 and name
                    ' column 11 share one header. Column 11 still keeps its own label, which is
                    ' what the column lists built below receive.
                    .ColumnHeader.Cells(0, 10).ColumnSpan = 2
                    With .Columns(10)
                        .Label = gstrHIN_BNR1
                        .Width = 60
                    End With
                    With .Columns(11)
                        .Label = gstrHIN_BNR1 + "名称"
                        .Width = 150
                    End With
                    .ColumnHeader.Cells(0, 12).ColumnSpan = 2
                    With .Columns(12)
                        .Label = gstrHIN_BNR2
                        .Width = 60
                    End With
                    With .Columns(13)
                        .Label = gstrHIN_BNR2 + "名称"
                        .Width = 150
                    End With
                    .ColumnHeader.Cells(0, 14).ColumnSpan = 2
                    With .Columns(14)
                        .Label = gstrHIN_BNR3
                        .Width = 60
                    End With
                    With .Columns(15)
                        .Label = gstrHIN_BNR3 + "名称"
                        .Width = 150
                    End With

                    With .Columns(16)
                        .Label = "単位"
                        .Width = 60
                    End With
                    With .Columns(17)
                        .Label = "単位重量"
                        .Width = 90
                    End With
                    With .Columns(18)
                        .Label = "画像パス"
                        .Width = 150
                    End With
                    With .Columns(19)
                        .Label = "コメント"
                        .Width = 170
                    End With
                    ' One header cell spans columns 20 to 24 under a single label; columns 21 to
                    ' 24 get widths only and are left out of the column lists below.
                    .ColumnHeader.Cells(0, 20).ColumnSpan = 5
                    With .Columns(20)
                        .Label = "商品区分1～5"
                        .Width = 25
                    End With
                    .Columns(21).Width = 25
                    .Columns(22).Width = 25
                    .Columns(23).Width = 25
                    .Columns(24).Width = 25
                    .Columns(25).Visible = False                        '検索用商品区分
                    With .Columns(26)
                        .Label = "事業所"
                        .Width = 100
                    End With
                    .Columns(27).Visible = False                        '部署コード
                    With .Columns(28)
                        .Label = "販売分類"
                        .Width = 130
                    End With
                    .Columns(29).Visible = False                        '原単価修正要否
                    With .Columns(30)
                        .Label = "在庫管理要否"
                        .Width = 95
                    End With
                    .Columns(31).Visible = False                        'ロット管理要否
                    .Columns(32).Visible = False                        'シリアル管理要否
                    With .Columns(33)
                        .Label = "追跡番号使用"
                        .Width = 95
                        ' The column is shown only when gunyHANDY_OPTION is Ari; in every other
                        ' case it is hidden and therefore ends up in m_itiranColHyojiOff.
                        If gunyHANDY_OPTION = FKDef.genmHandyOption.Ari Then
                            .Visible = True
                        Else
                            .Visible = False
                        End If
                    End With
                    .Columns(34).Visible = False                        'BDG計上要否
                    With .Columns(35)
                        .Label = "金額端数区分"
                        .Width = 95
                    End With
                    .Columns(36).Visible = False                        '売上仮伝票数量入力
                    With .Columns(37)
                        .Label = "掛率使用要否"
                        .Width = 95
                    End With
                    .Columns(38).Visible = False                        '掛率優先区分
                    With .Columns(39)
                        .Label = "販売原価計算法"
                        .Width = 130
                    End With
                    .Columns(40).Visible = False                        '押し目区分（破棄可能）,仮原価単価使用区分（仮原価計算法時)
                    With .Columns(41)
                        .Label = "棚卸評価法"
                        .Width = 130
                    End With
                    .Columns(42).Visible = False                        '受払台帳使用要否
                    '課税区分
                    With .Columns(43)
                        .Label = "課税区分" & vbCrLf & "(売上)"
                        .Width = 70
                    End With
                    .Columns(44).Visible = False
                    With .Columns(45)
                        .Label = "課税区分" & vbCrLf & "(仕入)"
                        .Width = 70
                    End With
                    With .Columns(46)
                        .Label = "標準入数"
                        .Width = 90
                    End With
                    With .Columns(47)
                        .Label = "ﾘｰﾄﾞﾀｲﾑ"
                        .Width = 70
                    End With
                    With .Columns(48)
                        .Label = "諸経費区分"
                        .Width = 50
                    End With
                    With .Columns(49)
                        .Label = "借方科目"
                        .Width = 60
                    End With
                    With .Columns(50)
                        .Label = "借方科目"
                        .Width = 60
                    End With
                    With .Columns(51)
                        .Label = "借方科目"
                        .Width = 160
                    End With
                    With .Columns(52)
                        .Label = "借方補助使用"
                        .Width = 60
                    End With
                    With .Columns(53)
                        .Label = "借方補助"
                        .Width = 60
                    End With
                    With .Columns(54)
                        .Label = "借方補助"
                        .Width = 60
                    End With
                    With .Columns(55)
                        .Label = "借方補助"
                        .Width = 160
                    End With
                    ' Columns 48–55 are shown only when gunyMIHARAI_OPTION is Ari and
                    ' gunyKAIKEI_SOFT is Yayoi, Daijin or Bugyo_i. In that case columns 48 and 52
                    ' stay visible and each software keeps one pair: Bugyo_i keeps 49 and 53,
                    ' Yayoi keeps 51 and 55, and Daijin keeps 50 and 54. In every other case the
                    ' whole range 48–55 is hidden.
                    If gunyMIHARAI_OPTION = FKDef.genmMiharaiOption.Ari Then
                        If gunyKAIKEI_SOFT = FKDef.genmKaikeiSoft.Yayoi OrElse _
                            gunyKAIKEI_SOFT = FKDef.genmKaikeiSoft.Daijin OrElse _
                            gunyKAIKEI_SOFT = FKDef.genmKaikeiSoft.Bugyo_i Then

                            .Columns(48).Visible = True
                            Select Case gunyKAIKEI_SOFT
                                Case FKDef.genmKaikeiSoft.Bugyo_i

                                    .Columns(51).Visible = False
                                    .Columns(55).Visible = False
                                    .Columns(50).Visible = False
                                    .Columns(54).Visible = False

                                Case FKDef.genmKaikeiSoft.Yayoi
                                    .Columns(49).Visible = False
                                    .Columns(53).Visible = False
                                    .Columns(50).Visible = False
                                    .Columns(54).Visible = False

                                Case FKDef.genmKaikeiSoft.Daijin
                                    .Columns(51).Visible = False
                                    .Columns(55).Visible = False
                                    .Columns(49).Visible = False
                                    .Columns(53).Visible = False
                            End Select
                        Else
                            ' The two-argument Columns(48, 55) addresses the whole range at once,
                            ' hiding all eight columns in one assignment.
                            .Columns(48, 55).Visible = False                        '諸経費区分～借方補助
                        End If
                    Else
                        .Columns(48, 55).Visible = False                        '諸経費区分～借方補助
                    End If
                    ' As with columns 10–15, each code column (56, 58) shares a two-column header
                    ' with the short-name column to its right.
                    .ColumnHeader.Cells(0, 56).ColumnSpan = 2

                    With .Columns(56)
                        .Label = "得意先"
                        .Width = 125
                    End With
                    With .Columns(57)
                        .Label = "得意先略名"
                        .Width = 160
                    End With

                    .ColumnHeader.Cells(0, 58).ColumnSpan = 2
                    With .Columns(58)
                        .Label = "仕入先"
                        .Width = 125
                    End With
                    With .Columns(59)
                        .Label = "仕入先略名"
                        .Width = 160
                    End With
                    With .Columns(60)
                        .Label = "取得日"
                        .Width = 90
                    End With
                    With .Columns(61)
                        .Label = "取得価格"
                        .Width = 100
                    End With
                    With .Columns(62)
                        .Label = "耐用年数"
                        .Width = 50
                    End With
                    With .Columns(63)
                        ' vbCrLf breaks the header into three lines; the line breaks are removed
                        ' again when the labels are copied into the column lists below.
                        .Label = "[販売]" & vbCrLf & "標準原価単価" & vbCrLf & "(税抜)"
                        .Width = 130
                    End With
                    With .Columns(64)
                        .Label = "[販売]" & vbCrLf & "標準売上単価" & vbCrLf & "(税抜)"
                        .Width = 100
                    End With
                    With .Columns(65)
                        .Label = "[販売]" & vbCrLf & "標準売上単価" & vbCrLf & "(税込)"
                        .Width = 100
                    End With
                    With .Columns(66)
                        .Label = "[販売]" & vbCrLf & "売上単価１" & vbCrLf & "(税抜)"
                        .Width = 100
                    End With
                    With .Columns(67)
                        .Label = "[販売]" & vbCrLf & "売上単価１" & vbCrLf & "(税込)"
                        .Width = 100
                    End With
                    With .Columns(68)
                        .Label = "[販売]" & vbCrLf & "売上単価２" & vbCrLf & "(税抜)"
                        .Width = 100
                    End With
                    With .Columns(69)
                        .Label = "[販売]" & vbCrLf & "売上単価２" & vbCrLf & "(税込)"
                        .Width = 100
                    End With
                    With .Columns(70)
                        .Label = "[販売]" & vbCrLf & "売上単価３" & vbCrLf & "(税抜)"
                        .Width = 100
                    End With
                    With .Columns(71)
                        .Label = "[販売]" & vbCrLf & "売上単価３" & vbCrLf & "(税込)"
                        .Width = 100
                    End With
                    With .Columns(72)
                        .Label = "[販売]" & vbCrLf & "売上単価４" & vbCrLf & "(税抜)"
                        .Width = 100
                    End With
                    With .Columns(73)
                        .Label = "[販売]" & vbCrLf & "売上単価４" & vbCrLf & "(税込)"
                        .Width = 100
                    End With
                    With .Columns(74)
                        .Label = "[販売]" & vbCrLf & "標準仕入単価" & vbCrLf & "(税抜)"
                        .Width = 100
                    End With
                    With .Columns(75)
                        .Label = "[販売]" & vbCrLf & "標準仕入単価" & vbCrLf & "(税込)"
                        .Width = 100
                    End With
                    With .Columns(76)
                        .Label = "[ﾚﾝﾀﾙ]" & vbCrLf & "標準原価単価" & vbCrLf & "(税抜)"
                        .Width = 130
                    End With
                    With .Columns(77)
                        .Label = "[ﾚﾝﾀﾙ]" & vbCrLf & "標準売上単価" & vbCrLf & "(税抜)"
                        .Width = 100
                    End With
                    With .Columns(78)
                        .Label = "[ﾚﾝﾀﾙ]" & vbCrLf & "標準売上単価" & vbCrLf & "(税込)"
                        .Width = 100
                    End With
                    With .Columns(79)
                        .Label = "[ﾚﾝﾀﾙ]" & vbCrLf & "売上単価１" & vbCrLf & "(税抜)"
                        .Width = 100
                    End With
                    With .Columns(80)
                        .Label = "[ﾚﾝﾀﾙ]" & vbCrLf & "売上単価１" & vbCrLf & "(税込)"
                        .Width = 100
                    End With
                    With .Columns(81)
                        .Label = "[ﾚﾝﾀﾙ]" & vbCrLf & "売上単価２" & vbCrLf & "(税抜)"
                        .Width = 100
                    End With
                    With .Columns(82)
                        .Label = "[ﾚﾝﾀﾙ]" & vbCrLf & "売上単価２" & vbCrLf & "(税込)"
                        .Width = 100
                    End With
                    With .Columns(83)
                        .Label = "[ﾚﾝﾀﾙ]" & vbCrLf & "売上単価３" & vbCrLf & "(税抜)"
                        .Width = 100
                    End With
                    With .Columns(84)
                        .Label = "[ﾚﾝﾀﾙ]" & vbCrLf & "売上単価３" & vbCrLf & "(税込)"
                        .Width = 100
                    End With
                    With .Columns(85)
                        .Label = "[ﾚﾝﾀﾙ]" & vbCrLf & "売上単価４" & vbCrLf & "(税抜)"
                        .Width = 100
                    End With
                    With .Columns(86)
                        .Label = "[ﾚﾝﾀﾙ]" & vbCrLf & "売上単価４" & vbCrLf & "(税込)"
                        .Width = 100
                    End With
                    With .Columns(87)
                        .Label = "[ﾚﾝﾀﾙ]" & vbCrLf & "標準仕入単価" & vbCrLf & "(税抜)"
                        .Width = 100
                    End With
                    With .Columns(88)
                        .Label = "[ﾚﾝﾀﾙ]" & vbCrLf & "標準仕入単価" & vbCrLf & "(税込)"
                        .Width = 100
                    End With
                    With .Columns(89)
                        .Label = "[ﾚﾝﾀﾙ]" & vbCrLf & "滅損単価" & vbCrLf & "(税抜)"
                        .Width = 100
                    End With
                    With .Columns(90)
                        .Label = "[ﾚﾝﾀﾙ]" & vbCrLf & "滅損単価" & vbCrLf & "(税込)"
                        .Width = 100
                    End With
                    With .Columns(91)
                        .Label = "在庫単価" & vbCrLf & "(税抜)"
                        .Width = 100
                    End With

                    ' Columns 94–96 are set before 92 and 93; each column is configured on its
                    ' own, so the order of these blocks does not affect the result.
                    With .Columns(94)
                        .Label = "備考"
                        .Width = 290
                    End With
                    With .Columns(95)
                        .Label = "備考2"
                        .Width = 290
                    End With
                    With .Columns(96)
                        .Label = "備考3"
                        .Width = 290
                    End With

                    .Columns(92).Visible = False    '区分管理レコードコード

                    '使用区分のみ表示
                    With .Columns(93)
                        .Label = "使用区分"
                        .Width = 100
                    End With

                    '共通----------------------------------
                    With .Columns(97)
                        .Label = "登録日時"
                        .Width = 140
                    End With
                    '共通----------------------------------
                    With .Columns(98)
                        .Label = "更新日時"
                        .Width = 140
                    End With
                    '共通----------------------------------
                    With .Columns(99)
                        .Label = "入力担当者"
                        .Width = 95
                    End With
                    With .Columns(100)
                        .Label = "更新回数"
                        .Width = 70
                    End With

                End With

                ' These column indexes are used elsewhere in the class and must match the layout
                ' above; m_trkCol = 97 is the same column that SetSpdCellLock inspects to tell new
                ' rows from existing ones.
                m_chgCol = 0
                m_delCol = 2
                m_cdCol = 3
                m_nmCol = 4
                m_rmCol = 7
                m_trkCol = 97

                ' Both lists are recreated on every call, so running setup again replaces the
                ' entries instead of adding duplicates.
                Dim objSP As MDL_M52_Main.typItiranItem
                MDL_M52_Main.m_itiranColList = New List(Of MDL_M52_Main.typItiranItem)
                MDL_M52_Main.m_itiranColHyojiOff = New List(Of MDL_M52_Main.typItiranItem)
                With Me.spdMaster.ActiveSheet
                    ' Columns 2–4 and 21–24 are skipped. Every other column becomes an item
                    ' holding its index and its label with line breaks removed. For example,
                    ' column 63 is added as "[販売]標準原価単価(税抜)".
                    For i As Integer = 0 To .ColumnCount - 1

                        Select Case i
                            Case 2 To 4, 21 To 24
                                Continue For
                        End Select
                        objSP = New MDL_M52_Main.typItiranItem
                        objSP.Initialize(i, .Columns(i).Label.Replace(vbCrLf, ""))
                        '一覧非表示項目の場合
                        If .Columns(i).Visible = False Then
                            MDL_M52_Main.m_itiranColHyojiOff.Add(objSP)
                            Continue For
                        End If
                        MDL_M52_Main.m_itiranColList.Add(objSP)
                    Next
                End With


            End With

            ' Reached only when every style call and the whole layout have completed.
            lngRtn = 0
        Catch ex As Exception
            ' Frame 0 of a new stack trace is this method, so the message shows the exception text
            ' followed by the declaring type and the method name; lngRtn is left at -255.
            Dim currentMethod As System.Reflection.MethodBase = (New System.Diagnostics.StackTrace()).GetFrame(0).GetMethod()
            strMsg = ex.Message & vbCrLf & vbCrLf &
                currentMethod.ReflectedType.ToString & vbCrLf &
                currentMethod.Name

        Finally
            ' The Finally block also runs after an early Return, so any text left in strMsg is
            ' shown before -255 reaches the caller.
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "商品登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return lngRtn
    End Function

    ''' <summary>
    ''' スプレッドのセル操作不可設定処理
    ''' </summary>
    Private Function SetSpdCellLock(ByVal PI_FirstRow As Integer, ByVal PI_LastRow As Integer, ByRef PO_ErrMsg As String) As Integer

        ' intS and intE hold the first and last column of each range passed to
        ' SpdComm.SetCellState below.
        Dim intS As Integer
        Dim intE As Integer
        ' Left at -255 if an exception occurs; the error is then reported through PO_ErrMsg and is
        ' not shown here.
        Dim lngRtn As Integer = -255    'リターン値

        Try
            ' Cleared first so that the caller sees an empty message whenever no exception occurs.
            PO_ErrMsg = ""

            ' Only the first row's column 97 text is tested, and the result is applied to every
            ' row from PI_FirstRow to PI_LastRow, so the range should hold only new rows or only
            ' existing ones. With m_kengenDel False, a row whose column 97 has text gets a locked
            ' delete column, while a row with empty column 97 stays editable.
            If m_kengenDel = True Or spdMaster.ActiveSheet.Cells(PI_FirstRow, 97).Text = "" Then
                '編集可（「削除」列）
                Call SpdComm.SetCellState(spdMaster.ActiveSheet, PI_FirstRow, 2, PI_LastRow, 2, SpdComm.genmCellState.Editable_Skip)
                ' The Locked property is set directly as well as the state applied by
                ' SetCellState, so the delete column's lock matches the chosen state.
                spdMaster.ActiveSheet.Cells(PI_FirstRow, 2, PI_LastRow, 2).Locked = False
            Else
                '編集不可（初期は「削除」列をスキップする）
                Call SpdComm.SetCellState(spdMaster.ActiveSheet, PI_FirstRow, 2, PI_LastRow, 2, SpdComm.genmCellState.UnEditable_Skip)
                spdMaster.ActiveSheet.Cells(PI_FirstRow, 2, PI_LastRow, 2).Locked = True
            End If


            ' The remaining columns (3 to 100) become editable for a new row when m_kengenAdd is
            ' True, or for an existing row when m_kengenEdt is True. For example, an existing row
            ' with m_kengenEdt True and m_kengenAdd False is editable, while a new row under the
            ' same flags is not.
            If (m_kengenAdd = True And spdMaster.ActiveSheet.Cells(PI_FirstRow, 97).Text = "") Or (m_kengenEdt = True And spdMaster.ActiveSheet.Cells(PI_FirstRow, 97).Text <> "") Then
                '編集可、スキップしない（編集モードでは「削除」列へ移動）
                Call SpdComm.SetCellState(spdMaster.ActiveSheet, PI_FirstRow, 3, PI_LastRow, spdMaster.ActiveSheet.ColumnCount - 1, SpdComm.genmCellState.Editable_NoSkip)

                ' On an existing row (column 97 has text) the code column 3 is locked, so only a
                ' new row may have its code entered.
                If Not spdMaster.ActiveSheet.Cells(PI_FirstRow, 97).Text = "" Then
                    Call SpdComm.SetCellState(spdMaster.ActiveSheet, PI_FirstRow, 3, PI_LastRow, 3, SpdComm.genmCellState.UnEditable_Skip)
                End If

                ' Columns 11, 13, 15, 57 and 59 are each the name column next to a code column
                ' with a shared header (10, 12, 14, 56, 58), and they are always locked on
                ' editable rows.
                intS = 11
                Call SpdComm.SetCellState(spdMaster.ActiveSheet, PI_FirstRow, intS, PI_LastRow, intS, SpdComm.genmCellState.UnEditable_Skip)
                intS = 13
                Call SpdComm.SetCellState(spdMaster.ActiveSheet, PI_FirstRow, intS, PI_LastRow, intS, SpdComm.genmCellState.UnEditable_Skip)
                intS = 15
                Call SpdComm.SetCellState(spdMaster.ActiveSheet, PI_FirstRow, intS, PI_LastRow, intS, SpdComm.genmCellState.UnEditable_Skip)

                intS = 57
                Call SpdComm.SetCellState(spdMaster.ActiveSheet, PI_FirstRow, intS, PI_LastRow, intS, SpdComm.genmCellState.UnEditable_Skip)
                intS = 59
                Call SpdComm.SetCellState(spdMaster.ActiveSheet, PI_FirstRow, intS, PI_LastRow, intS, SpdComm.genmCellState.UnEditable_Skip)

                ' Columns 97 to 100 (registration and update timestamps, entry user, update count)
                ' are locked on every editable row.
                intS = 97
                intE = 100
                Call SpdComm.SetCellState(spdMaster.ActiveSheet, PI_FirstRow, intS, PI_LastRow, intE, SpdComm.genmCellState.UnEditable_Skip)

                ' Runs after all the general states above, so nothing in this method overrides
                ' what it sets. Its return value is not checked here, so the 0 returned below does
                ' not reflect its outcome.
                Call SetSpdCellLock_ByVal(PI_FirstRow, PI_LastRow, PO_ErrMsg)

            Else
                '編集不可（初期は「削除」列をスキップする）
                Call SpdComm.SetCellState(spdMaster.ActiveSheet, PI_FirstRow, 3, PI_LastRow, spdMaster.ActiveSheet.ColumnCount - 1, SpdComm.genmCellState.UnEditable_Skip)
            End If

            ' Reaching this line means no exception occurred, even if PO_ErrMsg was filled by the
            ' call above.
            lngRtn = 0
        Catch ex As Exception
            Dim currentMethod As System.Reflection.MethodBase = (New System.Diagnostics.StackTrace()).GetFrame(0).GetMethod()
            ' Builds the same kind of message as SetSpdDefine: exception text, declaring type and
            ' method name. No message box is shown here, so displaying it is left to the caller.
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                currentMethod.ReflectedType.ToString & vbCrLf &
                currentMethod.Name

        End Try

        ' 0 after a normal run, or -255 after an exception, with the details in PO_ErrMsg.
        Return lngRtn
    End Function
#End Region
End Class
