Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.Model
Imports GrapeCity.Win.Editors

Partial Public Class OrderReferenceForm
    Inherits CommonBaseForm

#Region "定数定義"
#End Region

#Region "変数定義"

#End Region

#Region "方法"

#Region "スプレッド関連"


#Region "スプレッドフィールド情報設定 (SetSpdInfo) "
    ''' *********************************************************************************
    '''<summary>スプレッドフィールド情報設定処理</summary>
    '''<param name="PO_ErrMsg">(OUT)エラーメッセージ</param>
    '''<returns>0=正常、0以外=異常</returns>
    '''<remarks></remarks>
    ''' *********************************************************************************
    Private Function SetSpdInfo(ByRef PO_ErrMsg As String) As Integer

        ' The result starts as failure, so an early Exit Function from a Case Else, or an
        ' exception, returns -255. Only reaching the end returns 0. The other functions here
        ' follow the same pattern.
        SetSpdInfo = -255

        Try
            'フィールド情報設定
            PO_ErrMsg = ""
            With m_SpdInfo
                ' Each record is laid out in two tiers. Dan 0 and Dan 1 share one Retu, so most
                ' columns hold two fields one above the other, and header cells are addressed as
                ' (Dan, Retu).
                .DanSuu = 2                                  '段数
                .ColCnt_Dsp = 0                              '表示列数(初期値)
                .ColCnt_All = 0                              '保有列数(初期値)
                ' Fields with an index below flid_Maisuu are laid out by the first loop. flid_Kbn
                ' is placed after them in the hidden columns.
                .FldCnt_Dsp = fldId.flid_Maisuu
                .FldCnt_All = fldId.flid_Kbn + 1
                ' The array is sized from flid_Kbn, so flid_Kbn must stay the highest field index
                ' used.
                ReDim .Fld(.FldCnt_All - 1)                  '項目定義配列を初期化

                'フィールドスタイル未設定時に設定する値
                .BlankCellStyleNm = C_STYLENAME_TEXT         'スタイル名
                .BlankCellValue = ""                         '初期値

                Dim I_Fld As Integer
                For I_Fld = 0 To fldId.flid_Maisuu - 1

                    .Fld(I_Fld).Initialize()

                    .Fld(I_Fld).Nm = CType(I_Fld, fldId).ToString
                    .Fld(I_Fld).IsDisp = True                'Spread表示項目かフラグ
                    ' Every display field is skipped by Tab and Shift+Tab.
                    .Fld(I_Fld).IsSkip = True                'SHIFT+TAB/Tabでのカーソルスキップフラグ
                    .Fld(I_Fld).CanEditAsNewRow = False      'AllowAddNew時に入力可にするかフラグ

                    ' Each index below flid_Maisuu needs its own Case. A new enum member without
                    ' one reaches Case Else, and the whole setup fails with -255.
                    Select Case I_Fld
                        Case CInt(fldId.flid_YobiHd)
                            .Fld(I_Fld).Retu = 0
                            .Fld(I_Fld).Dan = 0
                            .Fld(I_Fld).CellStyleNm = C_STYLENAME_TEXT
                            .Fld(I_Fld).ValueAsNewRow = "" 'スペース

                        Case CInt(fldId.flid_SnkShrKbn)
                            .Fld(I_Fld).Retu = 0
                            .Fld(I_Fld).Dan = 1
                            .Fld(I_Fld).IsSkip = True            'SHIFT+TAB/Tabでのカーソルスキップフラグ
                            .Fld(I_Fld).CellStyleNm = C_STYLENAME_TEXT
                            .Fld(I_Fld).ValueAsNewRow = "未納"

                        Case CInt(fldId.flid_HanCd)
                            .Fld(I_Fld).Retu = 1
                            .Fld(I_Fld).Dan = 0
                            .Fld(I_Fld).CellStyleNm = C_STYLENAME_TEXT
                            .Fld(I_Fld).ValueAsNewRow = ""
                        Case CInt(fldId.flid_HanNm)
                            .Fld(I_Fld).Retu = 1
                            .Fld(I_Fld).Dan = 1
                            ' HanNm spans columns 1 and 2 on tier 1, under HanCd (column 1) and
                            ' KikakuHd (column 2) on tier 0. It alone pushes ColCnt_Dsp to at
                            ' least 1 + 2 = 3.
                            .Fld(I_Fld).ColSpan = 2
                            .Fld(I_Fld).CellStyleNm = C_STYLENAME_TEXT
                            .Fld(I_Fld).ValueAsNewRow = ""

                        Case CInt(fldId.flid_KikakuHd)
                            .Fld(I_Fld).Retu = 2
                            .Fld(I_Fld).Dan = 0
                            .Fld(I_Fld).CellStyleNm = C_STYLENAME_TEXT
                            .Fld(I_Fld).ValueAsNewRow = ""

                        Case CInt(fldId.flid_Su)
                            .Fld(I_Fld).Retu = 3
                            .Fld(I_Fld).Dan = 0
                            .Fld(I_Fld).CellStyleNm = C_STYLENAME_TEXT
                            .Fld(I_Fld).ValueAsNewRow = ""

                        Case CInt(fldId.flid_TaniHd)
                            .Fld(I_Fld).Retu = 4
                            .Fld(I_Fld).Dan = 0
                            .Fld(I_Fld).CellStyleNm = C_STYLENAME_TEXT
                            .Fld(I_Fld).ValueAsNewRow = ""

                        Case CInt(fldId.flid_Suryo)
                            .Fld(I_Fld).Retu = 3
                            .Fld(I_Fld).Dan = 1
                            .Fld(I_Fld).CellStyleNm = C_STYLENAME_SUR
                            .Fld(I_Fld).ValueAsNewRow = 0D

                        Case CInt(fldId.flid_TaniYoryo)
                            .Fld(I_Fld).Retu = 4
                            .Fld(I_Fld).Dan = 1
                            .Fld(I_Fld).CellStyleNm = C_STYLENAME_TEXT
                            .Fld(I_Fld).ValueAsNewRow = ""

                        Case CInt(fldId.flid_NounyuBi)
                            .Fld(I_Fld).Retu = 5
                            .Fld(I_Fld).Dan = 0
                            .Fld(I_Fld).CellStyleNm = C_STYLENAME_YMD
                            .Fld(I_Fld).ValueAsNewRow = ""
                            ' NounyuBi and UnitnoNohinnm are the only fields at column 5, and
                            ' neither is displayed. SpdInitialize therefore hides column 5, even
                            ' though it counts toward ColCnt_Dsp.
                            .Fld(I_Fld).IsYuko = False          '有効／無効フラグ
                            .Fld(I_Fld).IsDisp = False
                            .Fld(I_Fld).IsSkip = True

                        Case CInt(fldId.flid_UnitnoNohinnm)
                            .Fld(I_Fld).Retu = 5
                            .Fld(I_Fld).Dan = 1
                            .Fld(I_Fld).CellStyleNm = C_STYLENAME_TEXT_MID
                            .Fld(I_Fld).ValueAsNewRow = ""
                            .Fld(I_Fld).IsYuko = False          '有効／無効フラグ
                            .Fld(I_Fld).IsDisp = False
                            .Fld(I_Fld).IsSkip = True

                        Case CInt(fldId.flid_Tanka)
                            .Fld(I_Fld).Retu = 6
                            .Fld(I_Fld).Dan = 1
                            .Fld(I_Fld).CellStyleNm = C_STYLENAME_TANKA
                            .Fld(I_Fld).ValueAsNewRow = 0D

                        Case CInt(fldId.flid_Kingaku)
                            .Fld(I_Fld).Retu = 7
                            .Fld(I_Fld).Dan = 1
                            .Fld(I_Fld).CellStyleNm = C_STYLENAME_KIN
                            .Fld(I_Fld).ValueAsNewRow = 0D

                        Case CInt(fldId.flid_IrisuKbnHd)
                            .Fld(I_Fld).Retu = 8
                            .Fld(I_Fld).Dan = 0
                            .Fld(I_Fld).CellStyleNm = C_STYLENAME_TEXT
                            .Fld(I_Fld).ValueAsNewRow = ""

                        Case CInt(fldId.flid_IrisuHd)
                            .Fld(I_Fld).Retu = 8
                            .Fld(I_Fld).Dan = 1
                            .Fld(I_Fld).CellStyleNm = C_STYLENAME_TEXT
                            .Fld(I_Fld).ValueAsNewRow = ""

                        Case CInt(fldId.flid_ShohinCd)
                            .Fld(I_Fld).Retu = 9
                            .Fld(I_Fld).Dan = 0
                            .Fld(I_Fld).CellStyleNm = C_STYLENAME_TEXT_RIGHT
                            .Fld(I_Fld).ValueAsNewRow = ""

                        Case CInt(fldId.flid_SireCd)
                            .Fld(I_Fld).Retu = 9
                            .Fld(I_Fld).Dan = 1
                            .Fld(I_Fld).CellStyleNm = C_STYLENAME_INTEGER_HIDE_ZERO
                            .Fld(I_Fld).ValueAsNewRow = 0

                        Case CInt(fldId.flid_ChkShijiKbnHd)
                            .Fld(I_Fld).Retu = 10
                            .Fld(I_Fld).Dan = 0
                            .Fld(I_Fld).CellStyleNm = C_STYLENAME_CHK
                            .Fld(I_Fld).ValueAsNewRow = False

                        Case CInt(fldId.flid_ShijiKbnHd)
                            .Fld(I_Fld).Retu = 10
                            .Fld(I_Fld).Dan = 1
                            .Fld(I_Fld).CellStyleNm = C_STYLENAME_TEXT
                            .Fld(I_Fld).ValueAsNewRow = ""

                        Case Else
                            PO_ErrMsg = "スプレッド項目情報の設定ロジックに不具合がありました。（→ SetSpdFldInfo）" & vbNewLine & _
                                        "fldId列挙体の定義内容とSetSpdFldInfo関数の内部ロジックとの間で不整合が生じています。"
                            Exit Function
                    End Select

                    '2014.05.01 次行追加開始
                    If .Fld(I_Fld).Retu + .Fld(I_Fld).ColSpan > .ColCnt_Dsp Then
                        ' ColCnt_Dsp ends as the largest Retu + ColSpan over the display fields.
                        ' ColCnt_All is kept equal to it here and only grows past it in the
                        ' hidden-field loop below.
                        .ColCnt_Dsp = .Fld(I_Fld).Retu + .Fld(I_Fld).ColSpan
                        .ColCnt_All = .Fld(I_Fld).Retu + .Fld(I_Fld).ColSpan
                    End If
                    '2014.05.01 追加終了。

                Next

                Dim I_Retu As Integer
                Dim I_Dan As Integer
                ' Hidden fields start at the first column past the display area. I_Dan starts at
                ' -1 so that the first one lands on tier 0.
                I_Retu = .ColCnt_Dsp
                I_Dan = -1
                ' The range covers flid_Kbn only. Another hidden field needs this range widened
                ' and a Case added below, or it reaches Case Else.
                For I_Fld = fldId.flid_Kbn To fldId.flid_Kbn

                    'スプレッドセル連番による設定
                    I_Dan = I_Dan + 1
                    ' Hidden fields fill both tiers of a column before moving right. With
                    ' ColCnt_Dsp = 11, they would go to (11,0), (11,1), then (12,0).
                    If I_Dan > 1 Then
                        I_Dan = 0
                        I_Retu = I_Retu + 1
                    End If
                    .Fld(I_Fld).Initialize()

                    .Fld(I_Fld).Nm = CType(I_Fld, fldId).ToString
                    .Fld(I_Fld).Retu = I_Retu
                    .Fld(I_Fld).Dan = I_Dan
                    .Fld(I_Fld).IsDisp = False                'Spread表示項目かフラグ
                    .Fld(I_Fld).IsSkip = True                'SHIFT+TAB/Tabでのカーソルスキップフラグ
                    .Fld(I_Fld).CanEditAsNewRow = False      'AllowAddNew時に入力可にするかフラグ

                    Select Case I_Fld
                        Case CInt(fldId.flid_Kbn)
                            .Fld(I_Fld).CellStyleNm = C_STYLENAME_INTEGER
                            .Fld(I_Fld).ValueAsNewRow = 0
                        Case Else
                            PO_ErrMsg = "スプレッド項目情報の設定ロジックに不具合がありました。（→ SetSpdFldInfo）" & vbNewLine & _
                                        "fldId列挙体の定義内容とSetSpdFldInfo関数の内部ロジックとの間で不整合が生じています。"
                            Exit Function
                    End Select

                    ' ColCnt_All ends as the last hidden column + 1, so hidden fields occupy
                    ' columns ColCnt_Dsp to ColCnt_All - 1. With flid_Kbn at column 11, ColCnt_All
                    ' is 12.
                    If .Fld(I_Fld).Retu + 1 > .ColCnt_All Then
                        .ColCnt_All = .Fld(I_Fld).Retu + 1
                    End If

                Next

            End With

            SetSpdInfo = 0

        Catch ex As Exception
            Dim stFrm As StackFrame = New StackTrace().GetFrame(0)                  'スタックフレーム取得（0＝このメソッドのスタック情報）
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        stFrm.GetMethod().ReflectedType.ToString & vbCrLf & _
                        stFrm.GetMethod().Name                                      'ﾒｿｯﾄﾞ名
        End Try
    End Function
#End Region

#Region "ショートカットキー設定 (SetShortcutsAll) "
    ''' *********************************************************************************
    '''<summary>ショートカットキー設定処理</summary>
    '''<param name="PO_ErrMsg">(OUT)エラーメッセージ</param>
    '''<returns>0=正常、0以外=異常</returns>
    '''<remarks>全てのキーに「Enter」キーを割り当てる。「Enter」キーの動作はSelectNextControlとする</remarks>
    ''' *********************************************************************************
    Private Function SetShortcutsAll(ByRef PO_ErrMsg As String) As Integer

        SetShortcutsAll = -255                                      '関数戻り値初期値を異常に設定

        Dim excludeKeys As New List(Of String)

        Try
            'フィールド情報設定
            PO_ErrMsg = ""

            ' An empty list excludes no key, so every control gets the Enter handling described
            ' above. Add entries here to keep keys out of that setup.
            excludeKeys.Clear()

            Call ControlDefinitions.SetShortcuts(Me, GcShortcut1, excludeKeys.ToArray, False)

            SetShortcutsAll = 0

        Catch ex As Exception
            Dim stFrm As StackFrame = New StackTrace().GetFrame(0)                  'スタックフレーム取得（0＝このメソッドのスタック情報）
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        stFrm.GetMethod().ReflectedType.ToString & vbCrLf & _
                        stFrm.GetMethod().Name                                      'ﾒｿｯﾄﾞ名
        End Try
    End Function
#End Region

#Region "伝票機能別の表示設定 (DispSetting_By_DenpyoKinou)"
    ''' *********************************************************************************
    '''<summary>
    ''' 伝票機能ごとの画面表示の差異を設定する
    ''' ※表示項目の設定が伝票機能で異なる場合、データ表示処理をmodeごとにオーバーライドして対応するとコーディングミスにつながりやすいため、
    '''   mode問わず、共通する処理をできるだけ極めた上で、個別機能（伝票、mode）で異なる処理は本プロシージャor内部で呼び出す別の
    '''   プロシージャで対応して下さい。
    '''</summary>
    ''' <param name="PO_ErrMsg">(OUT)エラーメッセージ</param>
    ''' <returns>0=正常、0以外=異常</returns>
    ''' *********************************************************************************
    Private Function DispSetting_By_DenpyoKinou(ByRef PO_ErrMsg As String) As Integer

        DispSetting_By_DenpyoKinou = -255

        Try
            PO_ErrMsg = ""

            'ヘッダー部の規格のタイトルを線名称のタイトル名にする
            With m_SpdInfo.Fld(fldId.flid_KikakuHd)
                spd1_Main.ColumnHeader.Cells(.Dan, .Retu).Value = AppColors.gstrKIKAKU_TITLE
            End With

            '倉庫処理利用無しの場合
            If AppColors.gunyUSE_SOUKO <> Definitions.genmKyokaKbn.Ari Then
                '納入先（倉庫名）の項目はクリアする
                With m_SpdInfo.Fld(fldId.flid_Su)
                    .IsYuko = False
                    .IsDisp = False
                    spd1_Main.ColumnHeader.Cells(.Dan, .Retu).Value = ""
                End With
            End If

            DispSetting_By_DenpyoKinou = 0

        Catch ex As Exception
            Dim stFrm As StackFrame = New StackTrace().GetFrame(0)                  'スタックフレーム取得（0＝このメソッドのスタック情報）
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        stFrm.GetMethod().ReflectedType.ToString & vbCrLf & _
                        stFrm.GetMethod().Name                                      'ﾒｿｯﾄﾞ名
        End Try
    End Function

#End Region

#Region "ヘッダー部パネル縮小処理 (ShrinkHeaderPanel)"
    ''' <summary>
    ''' ヘッダーのパネルをコントロールの位置・表示非表示に合わせて縮小し縦に詰める
    ''' ※あまり乱暴に汎用化すると依存問題が発生するため、パネルのコントロールが上から下に積み重ねられている場合のみの処理とする。
    '''   パネルごとに横方向に並んでいるといった概念が入りこんでくるとかなりしっちゃかめっちゃかになる可能性あり。
    ''' </summary>
    ''' <param name="PO_ErrMsg">(OUT)エラーメッセージ</param>
    ''' <returns>0=正常、0以外=異常</returns>
    ''' <remarks></remarks>
    Private Function ShrinkHeaderPanel(ByRef PO_ErrMsg As String) As Integer

        Dim ocnChild As Control = New Control
        Dim ocnLastChild As Control = New Control

        Dim BlnVisibled As Boolean
        Dim IntMaxPanelBottomArea As Integer = 0
        Dim IntMaxControlRightAreaOrg As Integer = 0
        Dim IntMaxControlBottomAreaOrg As Integer = 0

        ShrinkHeaderPanel = -255

        Try

            PO_ErrMsg = ""

            'パネルの表示・非表示は、パネル内コントロールの状態に応じて設定する
            For Each ocnChild In Me._headerPanel.Controls
                ' Control.Visible reads False while any parent is hidden, so this pass only gives
                ' a meaningful result once the form and header panel are shown. A panel hidden
                ' here makes its own children read False on the next call, so it stays hidden
                ' until something else shows it. The match is on the exact type name, so classes
                ' derived from Panel are not treated as panels.
                If ocnChild.GetType.Name = "Panel" Then
                    BlnVisibled = False
                    For Each ocnGrandChild As Control In ocnChild.Controls
                        If ocnGrandChild.Visible Then
                            BlnVisibled = True
                            Exit For
                        End If
                    Next
                    If BlnVisibled = False Then
                        ocnChild.Visible = False
                    Else
                        ocnChild.Visible = True
                    End If
                End If
            Next

            'パネルのコントロールが上から下に並べて入っている前提
            For Each ocnChild In Me._headerPanel.Controls
                If ocnChild.GetType.Name = "Panel" And ocnChild.Visible Then
                    With ocnChild
                        If .Top + .Height > IntMaxPanelBottomArea Then
                            IntMaxPanelBottomArea = .Top + .Height
                        End If
                    End With
                End If
            Next
            'グループボックスの高さを再設定（タイトル行＋パネル領域下部の面積。本メソッドの一番上で、パネルの表示・非表示も設定しておくこと）
            grpHd.Height = IntMaxPanelBottomArea + 8 + 24 + 5
            'グループボックスの高さは「タイトル行の高さ（タイトル行が表示されている場合）、非表示の場合はゼロ＋パネル領域下部の面積」にする
            'クライアント領域の左上(8px,8px)からパネル領域下部までの面積（パネルを上から下に敷き詰めて配置している前提）に、
            '左右の枠の幅計4px、クライアント領域下端から枠下端までの距離1px、を足した4+1=5
            '今回はグループボックスのタイトル行と分けて考えているため、左右の枠幅4pxは除く

            'パネル内のコントロールが表示されている左端～右下の面積を取得
            For Each ocnChild In Me._headerPanel.Controls
                If ocnChild.GetType.Name = "Panel" Then
                    If ocnChild.Height > 0 Then             '初期化で高さをゼロにしている場合、非表示にしていても正しいcontrol.visibleの値を取得できない
                        For Each ocnGrandChild As Control In ocnChild.Controls
                            If ocnGrandChild.Visible Then
                                '右端
                                If ocnChild.Left + ocnGrandChild.Left + ocnGrandChild.Width > IntMaxControlRightAreaOrg Then
                                    IntMaxControlRightAreaOrg = ocnChild.Left + ocnGrandChild.Left + ocnGrandChild.Width
                                End If
                                '下端
                                If ocnChild.Top + ocnGrandChild.Top + ocnGrandChild.Height > IntMaxControlBottomAreaOrg Then
                                    IntMaxControlBottomAreaOrg = ocnChild.Top + ocnGrandChild.Top + ocnGrandChild.Height
                                End If
                            End If
                        Next
                    End If
                End If
            Next


            ShrinkHeaderPanel = 0

        Catch ex As Exception
            Dim stFrm As StackFrame = New StackTrace().GetFrame(0)                  'スタックフレーム取得（0＝このメソッドのスタック情報）
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        stFrm.GetMethod().ReflectedType.ToString & vbCrLf & _
                        stFrm.GetMethod().Name                                      'ﾒｿｯﾄﾞ名

        End Try

    End Function

#End Region

#Region "スプレッド初期化処理 (SpdInitialize)"
    ''' <summary>
    ''' スプレッドの初期処理を行う
    ''' </summary>
    ''' <param name="PO_ErrMsg">(OUT)エラーメッセージ</param>
    ''' <returns>0=正常、0以外=異常</returns>
    ''' <remarks>値をセットする用の、粗い初期化を行っているのみであり、外観やテンプレートを設定するまでの繊細な初期化は行っていない</remarks>
    Private Function SpdInitialize(ByRef PO_ErrMsg As String) As Integer

        SpdInitialize = -255

        Try
            PO_ErrMsg = ""

            'タブはシートごとにではなくスプレッドごとに設定
            _spreadView.TabStripPolicy = TabStripPolicy.Always

            'スプレッドのドッキング
            _spreadView.Dock = DockStyle.Fill

            Dim I_Retu As Integer
            Dim BlnHyoji() As Boolean '（列単位であることに注意。行情報は保持しない）
            Dim I_Fld As Integer

            'spdフォーカスインジケータ設定
            Call SpdComm.SetFocusIndicator(_spreadView)

            'スプレッド 日本語入力対応
            Call SpdComm.ChangeInputmap(_spreadView)
            _spreadView.SelectionBlockOptions = SelectionBlockOptions.None

            'Main
            With spd1_Main
                .ReferenceStyle = Model.ReferenceStyle.R1C1
                .SelectionPolicy = Model.SelectionPolicy.Single
                .SelectionUnit = Model.SelectionUnit.Cell
                ' Cells are shown for reference only and cannot be edited.
                .OperationMode = OperationMode.ReadOnly
                .Rows.Default.Height = 20                  'デフォルトの行の高さ
                .Rows(-1).Resizable = False                'ヘッダー部の高さ変更を不可とする
                .ColumnHeader.Rows(-1).Resizable = False

                'スプレッド表示項目数をセット
                .ColumnCount = m_SpdInfo.ColCnt_All

                '表示項目数より外は非表示
                .Columns(m_SpdInfo.ColCnt_Dsp, m_SpdInfo.ColCnt_All - 1).Visible = False
                '外見上表示項目数を超えるデータが保持されないよう、保有列数にて単純に全表示・全非表示設定がされることのないよう、
                ReDim BlnHyoji(m_SpdInfo.ColCnt_Dsp - 1)
                ' BlnHyoji covers only the display columns. SetSpdInfo keeps every display field's
                ' Retu + ColSpan within ColCnt_Dsp, so the marking below stays in range.
                For I_Retu = 0 To BlnHyoji.Length - 1
                    BlnHyoji(I_Retu) = False
                Next

                'フィールド情報によるスプレッド設定（有効な列）
                For I_Fld = 0 To fldId.flid_Maisuu - 1
                    ' IsDisp is read here, so any change to it in DispSetting_By_DenpyoKinou must
                    ' happen before this runs to affect column visibility.
                    With m_SpdInfo.Fld(I_Fld)
                        If .IsDisp Then                                   '表示対象項目
                            ' A field with ColSpan 0 marks no column.
                            For I_Retu = .Retu To .Retu + .ColSpan - 1    '一つのフィールドにより複数列分を占有する場合を考慮
                                BlnHyoji(I_Retu) = True
                            Next
                        End If
                    End With
                Next

                'フィールド情報によるスプレッド非表示列の設定
                '外見上表示されている、かつフィールド設定を行っていない列は、よんどころない事情がなければ初期化・非表示設定を行っておく
                For I_Retu = 0 To BlnHyoji.Length - 1
                    ' This only hides columns. Nothing here sets Visible back to True, so a column
                    ' hidden earlier stays hidden.
                    If BlnHyoji(I_Retu) = False Then
                        spd1_Main.Columns(I_Retu).Visible = False
                    End If
                Next

            End With

            SpdInitialize = 0

        Catch ex As Exception
            Dim stFrm As StackFrame = New StackTrace().GetFrame(0)                  'スタックフレーム取得（0＝このメソッドのスタック情報）
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        stFrm.GetMethod().ReflectedType.ToString & vbCrLf & _
                        stFrm.GetMethod().Name                                      'ﾒｿｯﾄﾞ名
        End Try
    End Function

#End Region

#Region "画面モード切替処理 (SubChangeMode)"
    ''' ********************************************************************
    '''<summary>画面モード切替処理。モードに応じてコントロールを使用可／使用不可にする。</summary>
    '''<param name="PI_Mode">(IN) 切り換えるモード</param>
    ''' ********************************************************************
    Private Sub SubChangeMode(ByVal PI_Mode As MyMode)

        Dim ctxChild As Control
        Dim strErrMsg As String = ""

        Try

            ' KeyInp opens only the key inputs. RirekiDsp and QuickDsp show the order with the key
            ' inputs disabled. They differ only in the history button panel and F6, which
            ' RirekiDsp alone enables.
            Select Case PI_Mode

                ' Every area is hidden, including the maintenance labels, and F6 is out of use.
                Case MyMode.InitErr
                    '初期化異常時、初期化未処理時
                    With grpKey
                        .Enabled = False
                        .Visible = False
                    End With
                    With grpHd
                        .Enabled = False
                        .Visible = False
                    End With
                    With grpBd
                        .Enabled = False
                        .Visible = False
                    End With
                    With pnlRireki
                        .Enabled = False
                        .Visible = False
                    End With
                    _maintenanceProgramIdLabel.Visible = False
                    _maintenancePcNameLabel.Visible = False
                    SyoriBtnChg(CommonBaseForm.SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                Case MyMode.KeyInp
                    '伝票指定入力モード
                    With grpKey
                        .Enabled = True
                        .Visible = True
                        ' pnlKey is a WithEvents field, so passing it straight to the ByRef
                        ' parameter would write it back through its property setter afterwards.
                        ' Passing the local ctxChild avoids that.
                        ctxChild = pnlKey
                        Call SetChildCtrlEnabled(ctxChild, True)
                    End With
                    With grpHd
                        .Enabled = False
                        .Visible = False
                    End With
                    With grpBd
                        .Enabled = False
                        .Visible = False
                    End With
                    With pnlRireki
                        .Enabled = False
                        .Visible = False
                    End With
                    _maintenanceProgramIdLabel.Visible = False
                    _maintenancePcNameLabel.Visible = False
                    SyoriBtnChg(CommonBaseForm.SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                Case MyMode.RirekiDsp
                    '履歴移動モード
                    With grpKey
                        ' The key group stays enabled and visible so the order number remains on
                        ' screen, while SetChildCtrlEnabled locks the inputs inside it.
                        .Enabled = True
                        .Visible = True
                        ctxChild = pnlKey
                        Call SetChildCtrlEnabled(ctxChild, False)
                    End With
                    With grpHd
                        .Enabled = True
                        .Visible = True
                    End With
                    With grpBd
                        .Enabled = True
                        .Visible = True
                    End With
                    With pnlRireki
                        .Enabled = True
                        .Visible = True
                    End With
                    _maintenanceProgramIdLabel.Visible = True
                    _maintenancePcNameLabel.Visible = True
                    ' F6 returns to order-number entry, so it is usable only while stepping
                    ' through history.
                    SyoriBtnChg(CommonBaseForm.SyoriBtnIdxCom.F6, SyoriBtnState.CanUse)
                Case MyMode.QuickDsp
                    '直接表示
                    With grpKey
                        .Enabled = True
                        .Visible = True
                        ctxChild = pnlKey
                        Call SetChildCtrlEnabled(ctxChild, False)
                    End With
                    With grpHd
                        .Enabled = True
                        .Visible = True
                    End With
                    With grpBd
                        .Enabled = True
                        .Visible = True
                    End With
                    With pnlRireki
                        .Enabled = False
                        .Visible = False
                    End With
                    _maintenanceProgramIdLabel.Visible = True
                    _maintenancePcNameLabel.Visible = True
                    SyoriBtnChg(CommonBaseForm.SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                Case Else
                    '現時点で作成中の引数不正時のメッセージ
                    strErrMsg = "入力パラメータが不正です。" & vbNewLine & _
                                "PI_Mode = " & CInt(PI_Mode) & "  SubChangeModeプロシージャ"
            End Select

            '現在の変更後のモードを保持しておく
            m_Mode = PI_Mode

        Catch ex As Exception
            Dim stFrm As StackFrame = New StackTrace().GetFrame(0)                  'スタックフレーム取得（0＝このメソッドのスタック情報）
            strErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        stFrm.GetMethod().ReflectedType.ToString & vbCrLf & _
                        stFrm.GetMethod().Name                                      'ﾒｿｯﾄﾞ名
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "発注参照", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

#End Region

#Region "配下コントロールの使用可／不可を一括設定 (SetChildCtrlEnabled)"
    ''' *********************************************************************************
    '''<summary> 配下コントロールの使用可／不可を一括設定</summary>
    '''<param name="PI_Container">(IN) コンテナークラス（Form, GroupBox, Panel等）</param>
    '''<param name="PI_ChildEnabled">(IN) 設定するEnabledの状態。状態をTrueにするか、Falseにするか</param>
    ''' *********************************************************************************
    Private Sub SetChildCtrlEnabled(ByRef PI_Container As Control, ByVal PI_ChildEnabled As Boolean)

        Dim ctlChild As Control

        For Each ctlChild In PI_Container.Controls
            ' Matching is by exact runtime class name. Labels and any class not listed are left as
            ' they are, and derived classes are not matched.
            Select Case TypeName(ctlChild)
                Case "Ctl_GcColorText", "Ctl_GcColorNum", "Ctl_GcColorDate", _
                     "Ctl_GcColorCombo", "Ctl_GcCdBox", _
                     "Ctl_ColorCheck", "Ctl_ColorRadio", _
                     "Button"
                    'Buttonの場合、システム的な焦点がセットされた場合（ボタンクリック前にF5３回（ボタンクリック処理が3生成）した後マウスでボタンクリック）、
                    'フォーカスセット時のCtl_Fld_GotFocusが発生しないため、ボタンは必ず使用不可にする
                    ctlChild.Enabled = PI_ChildEnabled
                Case "Panel", "GroupBox"
                    '配下にコントロールを置けないコントロールは、子供が存在しないため、SetChildCtrlEnabledは不要
                    If ctlChild.HasChildren = True Then
                        Call SetChildCtrlEnabled(ctlChild, PI_ChildEnabled)
                    End If
            End Select

        Next

    End Sub
#End Region

#Region "説明文表示処理 (ShowSetumei)"
    ''' *********************************************************************************
    '''<summary>説明文表示</summary>
    '''<param name="PI_CtrlName">(IN) 説明するコントロールの名称。コントロールの名称は一意にする必要がある</param>
    '''<param name="PI_Row">(IN) 対象の行位置(スプレッドの場合セット、その他の場合-1)</param>
    '''<param name="PI_Col">(IN)  対象の列位置(スプレッドの場合セット、その他の場合-1)</param>
    ''' *********************************************************************************
    Private Sub ShowSetumei(ByVal PI_CtrlName As String, Optional ByVal PI_Row As Integer = -1, Optional ByVal PI_Col As Integer = -1)

        ' Clearing first means a control name with no Case leaves the help line empty rather than
        ' showing the previous control's text.
        lblSetumei.Text = ""

        ' Cases compare by Name, so if two controls shared a Name, both would get the first
        ' matching text.
        Select Case PI_CtrlName
            Case txtHtuNo.Name
                lblSetumei.Text = "【発注No】対象の発注Noを入力します"
            Case btnMemo.Name
                lblSetumei.Text = "【メモ表示】メモ入力の内容を表示します"
            Case _spreadView.Name
                lblSetumei.Text = "【明細情報】明細の内容を表示しています。表示しきれていない列や行がある場合は、矢印キー等でスクロールします"
            Case btnMoveFirst.Name
                lblSetumei.Text = "【先頭に移動】最初の履歴データに移動します。ショートカットキーは Ctrl＋↑ です"
            Case btnMovePrevious.Name
                lblSetumei.Text = "【前に移動】一つ前の履歴データに移動します。ショートカットキーは Ctrl＋← です"
            Case btnMoveNext.Name
                lblSetumei.Text = "【次に移動】一つ後の履歴データに移動します。ショートカットキーは Ctrl＋→ です"
            Case btnMoveLast.Name
                lblSetumei.Text = "【最終に移動】最後の履歴データに移動します。ショートカットキーは Ctrl＋↓ です"

            ' Select Case in VB does not fall through. btnF5 and btnF7 to btnF11 match empty
            ' branches, so they keep the blank text set above and do not take the next branch's
            ' text.
            Case btnF5.Name
            Case btnF6.Name
                lblSetumei.Text = "【取消】伝票指定に戻ります"
            Case btnF7.Name
            Case btnF8.Name
            Case btnF9.Name
            Case btnF10.Name
            Case btnF11.Name
            Case btnF12.Name
                lblSetumei.Text = "【終了】この画面を終了します"

        End Select
    End Sub

#End Region

#End Region

#Region "モード別制御処理"

#Region "伝票指定入力モード制御処理 (SubModeKeyInp)"
    ''' *********************************************************************************
    '''<summary>伝票指定入力モード制御処理</summary>
    ''' *********************************************************************************
    Private Sub SubModeKeyInp()

        Dim strMsg As String = ""
        Dim ctlExit As Control = Nothing

        Try
            '伝票キーのクリア
            With txtHtuNo
                .Text = ""
                ' Modified is reset so the cleared key does not count as an edit by the user.
                .Modified = False
            End With

            ' History record numbers in use start at 2, so 0 marks that none is loaded.
            m_nDataNo = 0
            _orderNoLabel.Text = ""      '納品書No

            '取引先（発注先）キーのクリア
            lblSirskCd.Text = ""    '取引先（発注先）コード
            m_Sirsk.Initialize(False)    '取引先（発注先）
            lblSirskNm.Text = ""    '取引先（発注先）名称帳票
            TaxKindLabel.Text = ""     '消費税率1

            ' ctlExit is set only after the clearing succeeds. If an exception comes earlier,
            ' focus falls back to the next control after pnlKey in tab order.
            ctlExit = txtHtuNo

            'モード設定
            Call SubChangeMode(MyMode.KeyInp)

        Catch ex As Exception
            Dim stFrm As StackFrame = New StackTrace().GetFrame(0)                  'スタックフレーム取得（0＝このメソッドのスタック情報）
            strMsg = ex.Message & vbCrLf & vbCrLf & _
                        stFrm.GetMethod().ReflectedType.ToString & vbCrLf & _
                        stFrm.GetMethod().Name                                      'ﾒｿｯﾄﾞ名
        Finally
            ' The form is shown and focused in Finally, so this happens even when clearing fails.
            ' Errors from showing or focusing are dropped so that the message below is still
            ' shown.
            Try
                Me.Show()

                'Show実行時にfocusが当っていなければ当てる
                If Not ctlExit Is Nothing AndAlso ctlExit.Enabled = True Then
                    ' txtHtuNo can take focus here only because SubChangeMode(KeyInp) has already
                    ' enabled the key inputs.
                    ctlExit.Focus()
                Else
                    'ctlExit.Focusで当てられない場合、
                    Me.SelectNextControl(pnlKey, True, True, True, True)
                    Me.ActiveControl.Focus()
                End If
                ctlExit = Nothing
            Catch ex As Exception
            End Try

            If strMsg <> "" Then
                MessageBox.Show(strMsg, "発注参照", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Sub

#End Region

#End Region


#End Region

End Class
