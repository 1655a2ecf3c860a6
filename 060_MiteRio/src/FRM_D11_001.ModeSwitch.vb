' Adjusts the screen to the requested mode and to the current spreadsheet row. SubChangeMode
' shows, hides, locks and unlocks the key, header and body groups, two menu items and the F5–F11
' function buttons for the InitErr, first-stage and second-stage modes, then sets the mode label
' and slip info and stores the mode in m_Mode. ChangeMenuEnabled decides whether the row insert,
' move-up and move-down menus may be used for a row, reading SET_OYAKO_FL of that record block and
' its neighbours in spd1_Main, where each record spans m_SpdInfo.DanSuu rows. SetChildCtrlEnabled
' walks a container recursively and hands pnlGenkakeFl to ChangeEnabled_Panel so that panel also
' changes colour. Neither main routine throws: ChangeMenuEnabled returns -255 with a message, and
' SubChangeMode shows a message box.
Option Explicit On

Imports System.Runtime.InteropServices
Imports GrapeCity.Win.Editors
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType

Partial Public Class FRM_D11_001
    Inherits FRM_COM01_001

#Region " 画面・帳票固有の定数 "

#End Region

#Region " 画面・帳票固有の変数 "

#End Region

#Region " 画面・帳票固有のイベント処理関数 "

#End Region

#Region " 画面・帳票固有のメニュー処理関数 "

    '-------------------------------------------------------------------------------
    '　機能：行挿入、行上移動、行下移動メニューの入力可否を切り替える
    '-------------------------------------------------------------------------------
    '　引数：PI_Row                I  行
    '　　　：PO_ErrMsg             O  エラーメッセージ
    '-------------------------------------------------------------------------------
    '　戻値：正常終了=0、エラー=-255
    '-------------------------------------------------------------------------------
    Private Function ChangeMenuEnabled(ByVal PI_Row As Integer,
                                       ByRef PO_ErrMsg As String) As Integer

        ' Nothing is thrown to the caller: an exception is caught below, leaves the -255 result in
        ' place and fills PO_ErrMsg, so callers must check the return value.
        Try

            ChangeMenuEnabled = -255               'とりあえずロジックエラーで初期化
            PO_ErrMsg = ""

            '次の行種別からこの行の行種別がわかる場合
            '初期行=行下移動不可。
            '子行=行下移動不可。
            '合計行=行下移動不可、行挿入不可。
            Dim WW_Row As Integer       '元々いた伝票の先頭行
            Dim WW_RowI As Integer      '移動操作後に居る伝票の先頭行

            Dim WW_LastRow As Integer   '最終データ行

            Dim WW_SetOyakoFlL As FKDef.genmSetOyakoFl
            Dim WW_SetOyakoFlL2 As FKDef.genmSetOyakoFl
            Dim WW_SetOyakoFl1 As FKDef.genmSetOyakoFl
            Dim WW_GoukeiFlI As Integer

            ' Each record spans m_SpdInfo.DanSuu rows, so subtracting the remainder gives the
            ' first row of its block; with DanSuu = 3, row 7 maps to 6 and row 5 maps to 3.
            WW_Row = m_curRow - (m_curRow Mod m_SpdInfo.DanSuu)
            WW_RowI = PI_Row - (PI_Row Mod m_SpdInfo.DanSuu)

            Call HideEditor(True)
            ' Reopens the editor at the same offset inside the target block: with DanSuu = 2,
            ' m_curRow = 5 (block start 4) and PI_Row = 8 (block start 8), the editor goes to row
            ' 5 + (8 - 4) = 9, keeping the second sub-row and the current column.
            Call ShowEditor(m_curRow + (WW_RowI - WW_Row), m_curCol, True, False)

            WW_LastRow = spd1_Main.RowCount - 1         '最終データ行(行番号)
            ' When rows can be added, the last block is not counted as data: with RowCount = 10
            ' and DanSuu = 2, WW_LastRow becomes 9 - 2 = 7, the last row of the block at rows 6–7.
            If m_GamenKyoka.RowAdd = True Then
                WW_LastRow = WW_LastRow - m_SpdInfo.DanSuu
            End If

            ' Insertion needs edit permission, row-add permission and a row no later than
            ' WW_LastRow; failing any of these disables the insert menu.
            If m_GamenKyoka.EditValue = True And
               m_GamenKyoka.RowAdd = True And
               PI_Row <= WW_LastRow Then

                'スプレッドのレイアウトの設定項目 "SPREADの入力モード=新規可能"の場合
                'データがあるかぎり行挿入可

                WW_SetOyakoFl1 = SpdComm.GetCellValue_Integer(spd1_Main, WW_RowI + m_SpdInfo.Fld(fldId.SET_OYAKO_FL).Dan, m_SpdInfo.Fld(fldId.SET_OYAKO_FL).Retu)
                WW_GoukeiFlI = SpdComm.GetCellValue_Integer(spd1_Main, WW_RowI + m_SpdInfo.Fld(fldId.SET_OYA_MEI_KEY).Dan, m_SpdInfo.Fld(fldId.SET_OYA_MEI_KEY).Retu)

                ' Within the data range only a Ko block whose SET_OYA_MEI_KEY value is non-zero
                ' blocks insertion; a zero value, or any block type other than Ko, allows it.
                If WW_SetOyakoFl1 = FKDef.genmSetOyakoFl.Ko Then
                    If WW_GoukeiFlI <> 0 Then
                        mnuRowIns.Enabled = False           'この行の行挿入メニュー=押せない
                    Else
                        mnuRowIns.Enabled = True            '　　　　　　　　　　　　=押せる
                    End If
                Else
                    mnuRowIns.Enabled = True            '　　　　　　　　　　　　=押せる
                End If

            Else
                '行の種別が不明な場合、とりあえず使用不可にする
                mnuRowIns.Enabled = False                   'この行の行挿入メニュー=押せない
            End If

            ' Move-up needs a block above: DanSuu - 1 < PI_Row excludes the first block, which
            ' keeps WW_RowI - DanSuu at 0 or more for the read of the previous block.
            If m_GamenKyoka.EditValue = True And
               m_GamenKyoka.RowMov = True And
               m_SpdInfo.DanSuu - 1 < PI_Row And
               PI_Row <= WW_LastRow Then

                ' Each flag is read from the block's sub-row Fld(SET_OYAKO_FL).Dan and column
                ' Fld(SET_OYAKO_FL).Retu, here for the current block and the block directly above.
                WW_SetOyakoFlL = SpdComm.GetCellValue_Integer(spd1_Main, WW_RowI + m_SpdInfo.Fld(fldId.SET_OYAKO_FL).Dan, m_SpdInfo.Fld(fldId.SET_OYAKO_FL).Retu)
                WW_SetOyakoFlL2 = SpdComm.GetCellValue_Integer(spd1_Main, WW_RowI - m_SpdInfo.DanSuu + m_SpdInfo.Fld(fldId.SET_OYAKO_FL).Dan, m_SpdInfo.Fld(fldId.SET_OYAKO_FL).Retu)

                ' An Oya or Nasi block can move up; a Ko block can move up only when the block
                ' above is also Ko, so it cannot pass a block of another type directly above it.
                Select Case WW_SetOyakoFlL
                    Case FKDef.genmSetOyakoFl.Oya
                        mnuRowUp.Enabled = True             'この行の行上移動メニュー=押せる
                    Case FKDef.genmSetOyakoFl.Ko
                        If WW_SetOyakoFlL2 = FKDef.genmSetOyakoFl.Ko Then
                            mnuRowUp.Enabled = True         'この行の行上移動メニュー=押せる
                        Else
                            mnuRowUp.Enabled = False        'この行の行上移動メニュー=押せない
                        End If
                    Case FKDef.genmSetOyakoFl.Nasi
                        mnuRowUp.Enabled = True             'この行の行上移動メニュー=押せる
                End Select

            Else
                mnuRowUp.Enabled = False                    'この行の行上移動メニュー=押せない
            End If

            ' Move-down needs a whole block after the current one: PI_Row <= WW_LastRow - DanSuu
            ' keeps the read at WW_RowI + DanSuu inside the data rows.
            If m_GamenKyoka.EditValue = True And
               m_GamenKyoka.RowMov = True And
               0 <= PI_Row And
               PI_Row <= WW_LastRow - m_SpdInfo.DanSuu Then

                WW_SetOyakoFlL = SpdComm.GetCellValue_Integer(spd1_Main, WW_RowI + m_SpdInfo.Fld(fldId.SET_OYAKO_FL).Dan, m_SpdInfo.Fld(fldId.SET_OYAKO_FL).Retu)
                WW_SetOyakoFlL2 = SpdComm.GetCellValue_Integer(spd1_Main, WW_RowI + m_SpdInfo.DanSuu + m_SpdInfo.Fld(fldId.SET_OYAKO_FL).Dan, m_SpdInfo.Fld(fldId.SET_OYAKO_FL).Retu)

                Select Case WW_SetOyakoFlL
                    Case FKDef.genmSetOyakoFl.Oya
                        ' For an Oya block the following blocks are scanned from the next one; the
                        ' menu is enabled at the first flag that is not Ko and the scan stops, so
                        ' it ends disabled only when every block up to WW_LastRow is Ko. The range
                        ' check above makes the loop run at least once. With DanSuu = 1 and flags
                        ' Oya, Ko, Ko, Nasi from the current row, the menu is enabled at the
                        ' fourth row.
                        For I As Integer = WW_RowI + m_SpdInfo.DanSuu To WW_LastRow Step m_SpdInfo.DanSuu
                            WW_SetOyakoFlL2 = SpdComm.GetCellValue_Integer(spd1_Main, I + m_SpdInfo.Fld(fldId.SET_OYAKO_FL).Dan, m_SpdInfo.Fld(fldId.SET_OYAKO_FL).Retu)
                            If WW_SetOyakoFlL2 <> FKDef.genmSetOyakoFl.Ko Then
                                mnuRowDown.Enabled = True   'この行の行下移動メニュー=押せる
                                Exit For
                            Else
                                mnuRowDown.Enabled = False  'この行の行下移動メニュー=押せない
                            End If
                        Next
                    ' A Ko block can move down only when the next block is also Ko; a Nasi block
                    ' always can.
                    Case FKDef.genmSetOyakoFl.Ko
                        If WW_SetOyakoFlL2 = FKDef.genmSetOyakoFl.Ko Then
                            mnuRowDown.Enabled = True       'この行の行下移動メニュー=押せる
                        Else
                            mnuRowDown.Enabled = False      'この行の行下移動メニュー=押せない
                        End If
                    Case FKDef.genmSetOyakoFl.Nasi
                        mnuRowDown.Enabled = True           'この行の行下移動メニュー=押せる
                End Select
            Else
                mnuRowDown.Enabled = False                  'この行の行下移動メニュー=押せない
            End If

            ChangeMenuEnabled = 0                   '正常終了

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is this method, so the message ends with its reflected
            ' type name and this method's name.
            Dim stTrace As New StackTrace()
            Dim stFrm As StackFrame = stTrace.GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + stFrm.GetMethod().ReflectedType.ToString + vbCrLf + stFrm.GetMethod().Name
        End Try

    End Function

#End Region

#Region " 画面・帳票固有のその他関数 "

    '-------------------------------------------------------------------------------
    '　機能：モードに応じて画面の表示を変更
    '-------------------------------------------------------------------------------
    '　引数：PI_Mode           I  画面のモード(追加Ⅰ、追加Ⅱ、修正Ⅰ、修正Ⅱ、削除Ⅰ、削除Ⅱ)
    '-------------------------------------------------------------------------------
    Private Sub SubChangeMode(ByVal PI_Mode As MyMode)

        ' Holds either the invalid-mode message or an exception message; the Finally block shows
        ' whichever is set.
        Dim WW_ERR_MES As String = ""

        Try
            '初期表示時のデータがない時等、新規・更新可能なデータが一件もなかった場合
            '表示モードはありえない(ロジックエラー)
            Select Case PI_Mode
                ' Hides and disables the key, header and body groups together and puts every
                ' button from F5 to F11 out of use, so nothing can be entered.
                Case MyMode.InitErr
                    FK01_SetMenuItemEnable(titleMenu, "得意先債権情報を表示(&U)", False)
                    FK01_SetMenuItemEnable(titleMenu, "請求先コード確認・変更(&Q)", False)
                    With grpBd
                        .Enabled = False
                        .Visible = False
                    End With
                    With grpHd
                        .Enabled = False
                        .Visible = False
                    End With
                    With grpKey
                        .Enabled = False
                        .Visible = False
                    End With

                    ' SetSokudenCheck receives the new mode in every recognised mode, before the
                    ' function buttons are set.
                    Call SetSokudenCheck(PI_Mode)

                    Call SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)                             '画面更新
                    Call SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)                             '追加２へ
                    Call SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)                             '確定
                    Call SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)                             '修正２へ
                    Call SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)                             '削除２へ
                    Call SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)                            'F11(コピー)は使用できない
                    Call SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)                            '再表示

                ' First stage of adding: only the key group is shown and its input controls
                ' enabled; the header and body groups stay hidden.
                Case MyMode.Add_1
                    'メニュー
                    FK01_SetMenuItemEnable(titleMenu, "得意先債権情報を表示(&U)", False)
                    FK01_SetMenuItemEnable(titleMenu, "請求先コード確認・変更(&Q)", False)

                    '新規モード時キー入力部分を表示
                    With grpBd
                        .Enabled = False
                        .Visible = False
                    End With
                    With grpHd
                        .Enabled = False
                        .Visible = False
                    End With
                    With grpKey
                        .Enabled = True
                        .Visible = True
                    End With
                    ' Re-enables the key panel's input controls, which the second-stage branch
                    ' disables.
                    Call SetChildCtrlEnabled(pnlKey, True)

                    txtTokskNm1.ReadOnly = True     '編集不可
                    txtTokskNm2.ReadOnly = True     '編集不可

                    '伝票№入力可否(採番方法=手入力のみ編集可、それ以外は編集不可）
                    If m_Saiban.SAIBANHOU = FKDef.genmSaibanHou.Nyuryoku Then
                        ' The caption changes with the numbering method, so a number that cannot
                        ' be typed is labelled differently.
                        lblDenNo_Title.Text = "伝票No"
                        txtDenNo.ReadOnly = False
                    Else
                        lblDenNo_Title.Text = "仮伝票No"
                        txtDenNo.ReadOnly = True
                    End If

                    '得意先コード入力可否(納品書発行指定＝必須の場合、受注番号は編集不可。)
                    If FK01.gunyURI_HISSU_JYUNO = FKDef.genmKyokaKbn.Ari Then
                        txtJyuNo.ReadOnly = False
                        txtTokskCd.ReadOnly = True                    '”納品書発行指定＝必須の場合”
                    Else
                        txtJyuNo.ReadOnly = False
                        If Trim(txtJyuNo.Text) = "" Then
                            txtTokskCd.ReadOnly = False
                        Else
                            txtTokskCd.ReadOnly = True
                        End If
                    End If

                    '課税区分(ReadOnly)
                    cboTaxProcFl.ReadOnly = False

                    '締め区分(ReadOnly)
                    cboSimeType.ReadOnly = False

                    'ヘッダー情報
                    If m_grpHdHeight <> 0 Then
                        grpHd.Height = m_grpHdHeight
                    End If

                    Call SetSokudenCheck(PI_Mode)

                    Call SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)                             '画面更新
                    Call SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)                             '追加２へ
                    Call SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.InUse)                                '確定
                    ' Boolean to Integer gives -1 for True and 0 for False, so multiplying by -1
                    ' passes 1 when the user has edit or Syokai permission and 0 when neither is
                    ' set.
                    Call SyoriBtnChg(SyoriBtnIdxCom.F8, CType((m_Kengen.Edit Or m_Kengen.Syokai), Integer) * -1)  '修正２へ
                    Call SyoriBtnChg(SyoriBtnIdxCom.F9, CType(m_Kengen.Delete, Integer) * -1)                    '削除２へ
                    Call SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)                            'F11(コピー)は使用できない
                    Call SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)                            '再表示
                ' First stage of editing or deleting: same group layout as Add_1, but among these
                ' key fields only the slip number stays editable; order number, customer code and
                ' both combos are read-only.
                Case MyMode.Edit_1, MyMode.Delete_1

                    'メニュー
                    FK01_SetMenuItemEnable(titleMenu, "得意先債権情報を表示(&U)", False)
                    FK01_SetMenuItemEnable(titleMenu, "請求先コード確認・変更(&Q)", False)

                    With grpBd
                        .Enabled = False
                        .Visible = False
                    End With
                    With grpHd
                        .Enabled = False
                        .Visible = False
                    End With
                    With grpKey
                        .Enabled = True
                        .Visible = True
                    End With
                    Call SetChildCtrlEnabled(pnlKey, True)

                    txtTokskNm1.ReadOnly = True     '編集不可
                    txtTokskNm2.ReadOnly = True     '編集不可

                    lblDenNo_Title.Text = "伝票No"
                    txtDenNo.ReadOnly = False
                    '得意先コード入力可否(納品書発行指定＝必須の場合、受注番号は編集不可。)
                    txtJyuNo.ReadOnly = True
                    '得意先コード入力可否
                    txtTokskCd.ReadOnly = True

                    '課税区分(ReadOnly)
                    cboTaxProcFl.ReadOnly = True

                    '締め区分(ReadOnly)
                    cboSimeType.ReadOnly = True

                    'ヘッダー情報
                    If m_grpHdHeight <> 0 Then
                        grpHd.Height = m_grpHdHeight
                    End If

                    Call SetSokudenCheck(PI_Mode)

                    Call SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)                             '画面更新
                    Call SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)                             '追加２へ
                    ' F7 follows the add permission; the button of the current mode (F8 for
                    ' Edit_1, F9 for Delete_1) is set InUse while the other follows its
                    ' permission, converted to 1 or 0 as above.
                    Call SyoriBtnChg(SyoriBtnIdxCom.F7, CType(m_Kengen.Add, Integer) * -1)                       '確定
                    If PI_Mode = MyMode.Edit_1 Then
                        Call SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.InUse)                            '修正２へ
                        Call SyoriBtnChg(SyoriBtnIdxCom.F9, CType(m_Kengen.Delete, Integer) * -1)                '削除２へ
                    Else
                        Call SyoriBtnChg(SyoriBtnIdxCom.F8, CType((m_Kengen.Edit Or m_Kengen.Syokai), Integer) * -1)                                '修正２へ
                        Call SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.InUse)                '削除２へ
                    End If
                    Call SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)                            'F11(コピー)は使用できない
                    Call SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)                            '再表示

                ' Second stage for all three operations: the key panel's children are disabled
                ' first and selected fields are re-enabled afterwards, so this order must be kept
                ' or SetChildCtrlEnabled would undo them.
                Case MyMode.Add_2, MyMode.Edit_2, MyMode.Delete_2

                    'メニュー
                    FK01_SetMenuItemEnable(titleMenu, "得意先債権情報を表示(&U)", True)
                    ' The billing-code menu item is switched on only outside Add_2; in Add_2 it
                    ' keeps the state set earlier.
                    If PI_Mode <> MyMode.Add_2 Then
                        FK01_SetMenuItemEnable(titleMenu, "請求先コード確認・変更(&Q)", True)
                    End If

                    With grpKey
                        .Enabled = True
                        .Visible = True
                    End With
                    Call SetChildCtrlEnabled(pnlKey, False)

                    ' Enabled but read-only, so the customer code shows in its enabled state while
                    ' still not editable.
                    txtTokskCd.Enabled = True
                    txtTokskCd.ReadOnly = True

                    If PI_Mode <> MyMode.Delete_2 Then
                        txtTokskNm1.ReadOnly = False
                        txtTokskNm1.Enabled = True

                        txtTokskNm2.ReadOnly = False
                        txtTokskNm2.Enabled = True
                    End If

                    '伝票№ (採番方法設定が”手入力”の時、入力可)
                    If (PI_Mode = MyMode.Add_2 And m_Saiban.SAIBANHOU = FKDef.genmSaibanHou.Nyuryoku) Then
                        txtDenNo.Enabled = True
                        txtDenNo.ReadOnly = False
                    End If

                    '売上検収時、ヘッダー売上情報を表示
                    With grpHd
                        .Enabled = True
                        .Visible = True
                    End With

                    Call ShrinkHeaderPanel("")

                    '現金掛けフラグ(課税区分＝”0(非課税)”の時、使用不可)
                    If m_Target.TAX_PROC_FL = 0 Then
                        With radGenkakeFl_Cash
                            .Enabled = False
                            .Visible = False
                        End With
                    Else
                        With radGenkakeFl_Cash
                            .Enabled = True
                            .Visible = True
                        End With
                    End If

                    '検収日(締め区分<>”契約による”の時、入力可)
                    If m_Target.SIME_TYPE = 0 Then
                        lblKaisyuYmd.Visible = False
                        txtKaisyuYmd.Visible = False
                    Else
                        lblKaisyuYmd.Visible = True
                        txtKaisyuYmd.Visible = True
                    End If

                    With grpBd
                        .Enabled = True
                        .Visible = True
                    End With
                    '消費税額の時
                    If PI_Mode <> MyMode.Add_2 And m_UriOld.DEN_NO = 999999999 Then

                        ' The header cell is addressed by the KIN field's sub-row (Dan) and column
                        ' (Retu) inside the column header.
                        spd1_Main.ColumnHeader.Cells(m_SpdInfo.Fld(fldId.KIN).Dan, m_SpdInfo.Fld(fldId.KIN).Retu).Value = "消費税額"

                        lblRentalSum_Title.Visible = False
                        lblRentalSum.Visible = False
                        lblHanbaiSum_Title.Visible = False
                        lblHanbaiSum.Visible = False
                        lblOtherSum_Title.Visible = False
                        lblOtherSum.Visible = False
                        lblArariGak_Title.Visible = False
                        lblArariGak.Visible = False
                        lblArariRitu_Title.Visible = False
                        lblArariRitu.Visible = False
                        lblInpKinSum_Title.Visible = False
                        lblInpKinSum.Visible = False
                        lblZeiSum_Title.Visible = False
                        txtZeiSum.Visible = False

                        lblJurSum_Title.Visible = False
                        lblJurSum.Visible = False
                        lblJurSum_Kg.Visible = False

                    Else
                        spd1_Main.ColumnHeader.Cells(m_SpdInfo.Fld(fldId.KIN).Dan, m_SpdInfo.Fld(fldId.KIN).Retu).Value = "売上金額"

                        lblRentalSum_Title.Visible = True
                        lblRentalSum.Visible = True
                        lblHanbaiSum_Title.Visible = True
                        lblHanbaiSum.Visible = True
                        lblOtherSum_Title.Visible = True
                        lblOtherSum.Visible = True
                        lblArariGak_Title.Visible = True
                        lblArariGak.Visible = True
                        lblArariRitu_Title.Visible = True
                        lblArariRitu.Visible = True
                        lblInpKinSum_Title.Visible = True
                        lblInpKinSum.Visible = True

                        lblJurSum_Title.Visible = True
                        lblJurSum.Visible = True
                        lblJurSum_Kg.Visible = True

                    End If

                    ' Runs after the name fields were enabled above so that, when editing is not
                    ' permitted or the 999999999 slip is shown, the header panel, pnlGenkakeFl
                    ' (with locked colour), the tax total and both name fields end up disabled.
                    If m_GamenKyoka.EditValue = False Or
                       (PI_Mode <> MyMode.Add_2 And m_UriOld.DEN_NO = 999999999) Then
                        Call SetChildCtrlEnabled(pnlHd, False)

                        Call ChangeEnabled_Panel(pnlGenkakeFl, False)

                        txtZeiSum.Enabled = False

                        txtTokskNm1.Enabled = False
                        txtTokskNm2.Enabled = False
                    End If

                    Call SetSokudenCheck(PI_Mode)

                    ' F5 is never usable in Edit_2; in Add_2 and Delete_2 it follows DbKousin,
                    ' converted to 1 or 0 as above.
                    If PI_Mode = MyMode.Edit_2 Then
                        Call SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)                             '画面更新
                    Else
                        Call SyoriBtnChg(SyoriBtnIdxCom.F5, CType(m_GamenKyoka.DbKousin, Integer) * -1)              '画面更新
                    End If
                    Call SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.CanUse)                                   '追加２へ
                    ' Without the -1 multiplier these pass -1 for the button of the current mode
                    ' and 0 for the other two.
                    Call SyoriBtnChg(SyoriBtnIdxCom.F7, CType((PI_Mode = MyMode.Add_2), Integer))               '確定
                    Call SyoriBtnChg(SyoriBtnIdxCom.F8, CType((PI_Mode = MyMode.Edit_2), Integer))              '修正２へ
                    Call SyoriBtnChg(SyoriBtnIdxCom.F9, CType((PI_Mode = MyMode.Delete_2), Integer))            '削除２へ
                    ' The copy button F10 is offered only in Edit_2, for a DEN_NO other than
                    ' 999999999, when gunyURI_HISSU_JYUNO is not Ari and the user has add
                    ' permission; every other path puts it out of use.
                    If PI_Mode = MyMode.Edit_2 Then
                        If m_UriOld.DEN_NO <> 999999999 Then
                            If Not (FK01.gunyURI_HISSU_JYUNO = FKDef.genmKyokaKbn.Ari) Then     '納品書発行指定＝必須の場合、受注番号はコピー不可。
                                If m_Kengen.Add = True Then
                                    Call SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.CanUse)
                                Else
                                    Call SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)            'F11(コピー)は使用できない
                                End If
                            Else
                                Call SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)                '納品書発行指定＝必須の場合、受注番号はコピー不可。
                            End If
                        Else
                            Call SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)                    'F11(コピー)は使用できない
                        End If
                    Else
                        Call SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)                        'F11(コピー)は使用できない
                    End If
                    Call SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.CanUse)                                  '再表示

                ' An unrecognised mode only builds a message here; the mode label, slip info and
                ' m_Mode below are still updated with that value.
                Case Else
                    WW_ERR_MES = "入力パラメータが不正です。" & vbCr & vbLf &
                                 "PI_Mode = " & CType(PI_Mode, Integer) & "  " &
                                 "SubChangeModeプロシージャ"
            End Select

            'モード表示
            With lblMode
                ' Add, edit and delete each get their own caption and FK01 colour for both stages;
                ' InitErr and any other value clear the caption and make the background
                ' transparent.
                Select Case PI_Mode
                    Case MyMode.Add_1, MyMode.Add_2
                        .Text = "新規伝票"
                        .BackColor = FK01.gcolorModeNew
                    Case MyMode.Edit_1, MyMode.Edit_2
                        .Text = "伝票修正"
                        .BackColor = FK01.gcolorModeEdt
                    Case MyMode.Delete_1, MyMode.Delete_2
                        .Text = "伝票削除"
                        .BackColor = FK01.gcolorModeDel
                    Case Else
                        .Text = ""
                        .BackColor = Color.Transparent
                End Select
            End With

            '伝票情報表示
            Select Case PI_Mode
                ' Update time and entry person, taken from m_UriOld, are shown only in the second
                ' stage of edit or delete; every other mode clears the label.
                Case MyMode.Edit_2, MyMode.Delete_2
                    lblDenpyoInfo.Text = "更新日時：" & m_UriOld.CHG_YMD & vbCrLf & "入力担当者：" & m_UriOld.INPMAN_RM
                Case Else
                    lblDenpyoInfo.Text = ""
            End Select

            ' Stored last, after all display changes, so an exception partway through leaves
            ' m_Mode at the previous mode.
            m_Mode = PI_Mode   '現在のモードを保存

        Catch ex As Exception
            Dim stTrace As New StackTrace()
            Dim stFrm As StackFrame = stTrace.GetFrame(0)
            WW_ERR_MES = ex.Message + vbCrLf + vbCrLf + stFrm.GetMethod().ReflectedType.ToString + vbCrLf + stFrm.GetMethod().Name
        Finally
            ' Shows the invalid-mode message or the exception text; the exception is not rethrown,
            ' so the caller continues normally.
            If WW_ERR_MES <> "" Then
                MessageBox.Show(WW_ERR_MES, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    '-------------------------------------------------------------------------------
    '　機能：キー入力欄配下のコントロールのEnabledを制御する関数(同居コントロールすべてを処理する)
    '-------------------------------------------------------------------------------
    '　引数：PI_Container            I  対象となるコントロール(ボックスなど)
    '　　　：PI_ChildEnabled         I  配下のコントロールにセットするEnabled
    '-------------------------------------------------------------------------------
    Private Sub SetChildCtrlEnabled(ByRef PI_Container As Control, ByVal PI_ChildEnabled As Boolean)
        ' Controls are matched by runtime class name, so only the listed input types and plain
        ' Button are switched; labels and any other type keep their state. Only direct children
        ' are visited here, and nested containers are reached through recursion.
        For Each Ctl As Control In PI_Container.Controls
            Select Case TypeName(Ctl)
                Case "Ctl_GcColorText",
                     "Ctl_GcColorNum",
                     "Ctl_GcColorDate",
                     "Ctl_GcColorDate_NoFormat",
                     "Ctl_GcColorCombo",
                     "Ctl_GcCdBox",
                     "Ctl_ColorCheck",
                     "Ctl_ColorRadio",
                     "Button"
                    Ctl.Enabled = PI_ChildEnabled

                Case "Panel", "GroupBox"
                    ' pnlGenkakeFl is switched as a whole through ChangeEnabled_Panel, which also
                    ' changes its colour, and its children are not visited; any other Panel or
                    ' GroupBox with children is processed recursively with the same flag.
                    If Ctl.Name = pnlGenkakeFl.Name Then
                        ChangeEnabled_Panel(CType(Ctl, Panel), PI_ChildEnabled)
                    Else
                        If Ctl.HasChildren Then
                            Call SetChildCtrlEnabled(Ctl, PI_ChildEnabled)
                        End If
                    End If
            End Select
        Next
    End Sub

    '-------------------------------------------------------------------------------
    '　機能：指定されたパネルのEnableプロパティと背景色を制御する
    '-------------------------------------------------------------------------------
    '　引数：PI_Panel           　   I  対象となるパネル
    '　　　：PI_Enabled         　   I  処理の種類 true=通常入力可、false=入力不可
    '-------------------------------------------------------------------------------
    Private Sub ChangeEnabled_Panel(ByRef PI_Panel As Panel,
                                    ByVal PI_Enabled As Boolean)

        ' Enabling restores a transparent background and disabling applies CtlDef.lockedBackColor,
        ' so after this call the panel's colour matches its Enabled state.
        With PI_Panel
            If PI_Enabled Then
                .Enabled = True
                .BackColor = Color.Transparent
            Else
                .Enabled = False
                .BackColor = CtlDef.lockedBackColor
            End If
        End With

    End Sub

#End Region


End Class
