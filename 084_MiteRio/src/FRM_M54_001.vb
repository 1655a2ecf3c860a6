''' <summary>
''' Edits one customer's per-product unit prices in a spread grid. The user enters a customer and
''' options, bgWorkerHyoji loads the matching price rows into the grid, and bgWorkerKousin writes
''' the flagged rows back in one transaction. Floating editor controls do the editing: ShowEditor
''' lays one over the active cell and HideEditor commits it through CellUpdateFromEditor, with
''' m_curRow, m_curCol and m_curEditor tracking that cell. Each row carries a hidden change flag and
''' a hidden Cnter, where -1 marks an unsaved row, and together they decide insert, update or
''' delete. SubChangeMode switches the screen between customer entry, grid entry and a failed load.
''' </summary>
Public Class FRM_M54_001

#Region "定数定義"

    ''' <summary>
    ''' Named style for the delete checkbox column. SetSpdDefine registers it, and SpdAddRow and the
    ''' load completion handler apply it by this name, so all three must use the same constant.
    ''' </summary>
    Private Const C_STYLENAME_DELCHK As String = "styDelChk"
    ''' <summary>
    ''' Text style. It is applied from HinCd to the last column before the two price ranges are
    ''' overwritten with the unit-price style.
    ''' </summary>
    Private Const C_STYLENAME_TEXT As String = "styText"
    ''' <summary>
    ''' Currency style for the twelve price columns, 8 through 19 in enmCol. It is registered with a
    ''' range of 0 to 999999999 and gKetaTANKA_SYOSU_DISP decimal places.
    ''' </summary>
    Private Const C_STYLENAME_TANKA As String = "styTnk"

    ''' <summary>
    ''' The numeric value is both the cboSortOrder item index and the Junjo sort key passed to the
    ''' price query, so the combo items must stay in this order.
    ''' </summary>
    Private Enum enmSortOrder As Integer
        HinCd = 0       '商品コード
        Kana = 1        'フリガナ
        Trk = 2         '登録順
        ''' <summary>
        ''' The constructor relabels combo item 3 with the configured first product-class title
        ''' followed by product-code order.
        ''' </summary>
        BnrHinCd = 3
    End Enum

    ''' <summary>
    ''' Screen states applied by SubChangeMode and stored in m_mode.
    ''' </summary>
    Private Enum MyMode As Integer
        InitErr = 0
        Init = 1
        Kakutei = 2
        Changed = 3
    End Enum

    ''' <summary>
    ''' Grid column indexes, each one more than the previous. HenkoFlg is 0, HinCd 2, UriTnkNukiRent
    ''' 10, UriTnkNuki 16, UriTnkKomi 19 and Cnter 21. Inserting a member shifts every later index,
    ''' and SetSpdDefine derives ColumnCount from Cnter (21 + 1 = 22 columns).
    ''' </summary>
    Enum enmCol
        ''' <summary>
        ''' Hidden change flag, set to 1 when a value or the delete checkbox changes. Only rows
        ''' holding 1 are turned into write instructions on save.
        ''' </summary>
        HenkoFlg = 0
        DelBtn = enmCol.HenkoFlg + 1
        HinCd = enmCol.DelBtn + 1
        HinRm = enmCol.HinCd + 1
        HinNm2 = enmCol.HinRm + 1
        HinBnrNm = enmCol.HinNm2 + 1
        TaniNm = enmCol.HinBnrNm + 1
        KazeiUriRm = enmCol.TaniNm + 1
        HuriTnkNukiRent = enmCol.KazeiUriRm + 1
        HanbTnkNukiRent = enmCol.HuriTnkNukiRent + 1
        UriTnkNukiRent = enmCol.HanbTnkNukiRent + 1
        HuriTnkKomiRent = enmCol.UriTnkNukiRent + 1
        HanbTnkKomiRent = enmCol.HuriTnkKomiRent + 1
        UriTnkKomiRent = enmCol.HanbTnkKomiRent + 1
        HuriTnkNuki = enmCol.UriTnkKomiRent + 1
        HanbTnkNuki = enmCol.HuriTnkNuki + 1
        UriTnkNuki = enmCol.HanbTnkNuki + 1
        HuriTnkKomi = enmCol.UriTnkNuki + 1
        HanbTnkKomi = enmCol.HuriTnkKomi + 1
        UriTnkKomi = enmCol.HanbTnkKomi + 1
        KazeiUriCd = enmCol.UriTnkKomi + 1
        ''' <summary>
        ''' Hidden row marker loaded from the record's CNTER. A value of -1 marks a row added on
        ''' screen and not yet stored, which keeps its product code editable and makes saving insert
        ''' it rather than update it.
        ''' </summary>
        Cnter = enmCol.KazeiUriCd + 1
    End Enum

#End Region

#Region "メンバー変数"
    ''' <summary>
    ''' Rows returned by GetTokskTnk. The load worker fills it for the whole grid, and SetHinInfo
    ''' later reuses it for a single-product lookup, after which it holds only that product.
    ''' </summary>
    Private m_tokskTnk As New List(Of CLS_M54_TokskTnk.gtypTokskTnk)

    ''' <summary>
    ''' Row and column of the cell the editor belongs to. ShowEditor sets them, and HideEditor,
    ''' CellUpdateFromEditor, ResizeEditor and the key handler read them.
    ''' </summary>
    Private m_curRow As Integer
    Private m_curCol As Integer
    ''' <summary>
    ''' Overlay editor currently shown for the active cell, or Nothing when the cell has no editor.
    ''' HideEditor resets it to Nothing after committing.
    ''' </summary>
    Private m_curEditor As Control
    ''' <summary>
    ''' Set on mouse down in the grid so the grid's Enter handler can tell a click from keyboard
    ''' focus.
    ''' </summary>
    Private m_SpdMouseDownFlg As Boolean = False
    Private m_mode As MyMode
    ''' <summary>
    ''' The customer code, the all-products flag and the rate flag are captured when a search
    ''' starts. Later product lookups, cell locking, help texts and the save read these fields.
    ''' </summary>
    Private m_tokskCd As String
    Private m_allHin As Boolean
    Private m_useKakeRate As Boolean


#End Region

#Region "初期処理(new)"
    '********************************************************************************
    '概　要：初期処理
    '引　数：
    '戻り値：
    '備　考：
    '*********************************************************************************
    Public Sub New()

        InitializeComponent()

        ' Builds the grid and the shared data-access objects. Any exception is shown, and
        ' DialogResult is set to Abort so the caller can detect a screen that failed to build.
        Dim WK_ErrMsg As String = ""

        Try
            '画面タイトル設定
            Me.Text = Me.lblFrmTitle.Text
            Me.m_curEditor = Nothing

            '背面パネルを最背面化
            Me.pnl1.SendToBack()
            Me.pnlFoot.SendToBack()
            Me.pnlTitle.SendToBack()

            Me.spdMeisai.Dock = DockStyle.Fill

            'スプレッドの明細を定義する
            If Me.SetSpdDefine() <> 0 Then
                ' A failed grid definition exits before the data classes are created. SetSpdDefine
                ' has already shown its own message.
                Exit Sub
            End If

            ' The three data-access objects live in MDL_M54_Main on the main connection
            ' FK01.gcnnMain. Every later query and the save transaction go through them.
            MDL_M54_Main.m_clsTokTnk = New CLS_M54_TokskTnk(FK01.gcnnMain)
            MDL_M54_Main.m_clsToksk = New CLS_M32_Toksk(FK01.gcnnMain)
            MDL_M54_Main.m_clsKazei = New CLS_M01_Kazei(FK01.gcnnMain)

            ' The overlay editors stay hidden until ShowEditor places one over an editable cell.
            Me.txtItiranMstCd.Visible = False
            Me.txtItiranNum.Visible = False
            Me.txtItiranStr.Visible = False

            ' Price entry is limited to 0 through 999999999, with nine integer digits and
            ' gKetaTANKA_SYOSU_DISP decimals, matching the currency style of the grid cells.
            With txtItiranNum
                .orgMaxValue = 999999999
                .orgMinValue = 0
                .SetInputFields(9, FK01.gKetaTANKA_SYOSU_DISP, "")
            End With

            ' Relabels the item at BnrHinCd (index 3) using the configured product-class title.
            Me.cboSortOrder.Items(CInt(enmSortOrder.BnrHinCd)).Text = FK01.gstrHIN_BNR1 & "・商品コード順"
            Me.txtTokskCd.Text = ""
            ' CdCheck is run on the emptied code, so the customer field starts with no customer
            ' resolved.
            Me.txtTokskCd.CdCheck()
            Me.txtTokskCd.ReadOnly = False
            ' The defaults are product-code order, only products that already have customer
            ' prices, and prices shown with the customer rate applied.
            Me.cboSortOrder.SelectedIndex = enmSortOrder.HinCd
            Me.chkAllHin.Checked = False
            Me.chkUseKakeRate.Checked = True
            Me.lblTkaSyurui.Text = ""
            Me.lblTkaKakeRate.Text = ""
            Me.lblTaxProcFl.Text = ""
            Me.lblTkaSyuruiRent.Text = ""
            Me.lblTkaKakeRateRent.Text = ""

        Catch ex As Exception
            Dim T As New System.Diagnostics.StackTrace(True)
            WK_ErrMsg = ex.Message & vbCrLf & vbCrLf & T.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & T.GetFrame(0).GetMethod.Name
        Finally
            If WK_ErrMsg <> "" Then
                MessageBox.Show(WK_ErrMsg, "得意先別商品単価登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.DialogResult = DialogResult.Abort
            End If
        End Try

    End Sub
#End Region

#Region "フォームロード処理"
    '********************************************************************************
    '概　要：フォームロード処理
    '引　数：
    '戻り値：
    '備　考：
    '*********************************************************************************
    Private Sub FRM_M54_001_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' Registers the program as active, sets the shortcut keys, restores the saved window state
        ' and size, then enters Init mode.
        Dim WK_ErrMsg As String = ""
        Dim WK_INI_Value As String = ""

        Try
            '画面更新
            If FK01.FK01_UpdateActivePG(FK01.gstrPgID, Me.Handle, WK_ErrMsg) < 0 Then
                ' A failed registration leaves Load before the window is restored or Init mode is
                ' applied. Its message returns in WK_ErrMsg and Finally shows it.
                Exit Sub
            End If

            '//ｼｮｰﾄｶｯﾄｷｰ設定
            CtlDef.SetShortcuts(Me, GcShortcut1, {"txtItiranMstCd", "txtItiranNum", "txtItiranStr", "txtTokskCd"}, True)

            '//画面の状態を復元する
            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "WindowState", WK_INI_Value) = 0 And WK_INI_Value <> "" Then
                ' The stored value is the FormWindowState number written by FormClosing, for
                ' example "2" for Maximized. A maximized window gets only its state back. A saved
                ' Minimized state restores nothing, so the initial size and position are kept.
                If WK_INI_Value = CStr(FormWindowState.Maximized) Then
                    '最大化
                    Me.WindowState = FormWindowState.Maximized
                ElseIf WK_INI_Value = CStr(FormWindowState.Minimized) Then
                    '最小化の場合は復元しない
                Else
                    '画面の大きさを復元する

                    If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenWidth", WK_INI_Value) = 0 And WK_INI_Value <> "" Then
                        ' Each dimension is applied only when its key was read and is non-empty.
                        ' CInt throws on a non-numeric value, and the Catch reports it.
                        Me.Width = CInt(WK_INI_Value)
                    End If
                    If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenHeight", WK_INI_Value) = 0 And WK_INI_Value <> "" Then
                        Me.Height = CInt(WK_INI_Value)
                    End If
                    If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenTop", WK_INI_Value) = 0 And WK_INI_Value <> "" Then
                        Me.Top = CInt(WK_INI_Value)
                    End If
                    If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenLeft", WK_INI_Value) = 0 And WK_INI_Value <> "" Then
                        Me.Left = CInt(WK_INI_Value)
                    End If
                End If
            End If

            ' Init mode shows the customer panel and leaves only F10 usable.
            Me.SubChangeMode(MyMode.Init)

        Catch ex As Exception
            Dim T As New System.Diagnostics.StackTrace(True)
            WK_ErrMsg = ex.Message & vbCrLf & vbCrLf & T.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & T.GetFrame(0).GetMethod.Name
        Finally
            If WK_ErrMsg <> "" Then
                MessageBox.Show(WK_ErrMsg, "得意先別商品単価登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub
#End Region

#Region "フォームクロージング処理"
    '********************************************************************************
    '概　要：フォームクロージング処理
    '引　数：
    '戻り値：
    '備　考：
    '********************************************************************************
    Private Sub FRM_M54_001_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing

        '終了しますか？  いいえ(標準)
        If Me.btnF5.Enabled = True AndAlso
            MessageBox.Show("終了してよろしいですか？", "得意先別商品単価登録", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.No Then
            ' The prompt appears only while F5 is enabled, which SubChangeMode sets in Kakutei
            ' mode. In the other modes the screen closes without asking. Answering No cancels the
            ' close and returns focus to the editor.
            e.Cancel = True

            ' A negative m_curRow means no cell has been chosen, so the editor goes to the product
            ' code on row 0.
            If Me.m_curRow < 0 Then
                Me.ShowEditor(0, enmCol.HinCd)
            Else
                Me.ShowEditor(Me.m_curRow, Me.m_curCol)
            End If

            Exit Sub
        End If

        '>>>ログ書込み
        FK01_WriteOpeLog("終了", "")
        '<<<

        '画面の状態を保存する
        Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "WindowState", CStr(Me.WindowState))
        ' Size and position are saved even while the window is maximized or minimized. Load
        ' applies them only when the saved state was neither of those.
        Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenWidth", CStr(Me.Width))
        Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenHeight", CStr(Me.Height))
        Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenTop", CStr(Me.Top))
        Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenLeft", CStr(Me.Left))

    End Sub
#End Region

#Region "スプレッドを定義する"
    '********************************************************************************
    '概　要：スプレッドを定義する
    '戻り値：0=ｵｰｹｰ、0以外=エラー
    '備　考：
    '********************************************************************************
    Private Function SetSpdDefine() As Integer

        ' Returns 0 on success and -255 otherwise. A failing style helper exits early with -255
        ' and leaves its message in WK_ErrMsg for Finally to show.
        Dim WK_ErrMsg As String = ""
        SetSpdDefine = -255

        Try
            Me.spdMeisai.TabStripPolicy = FarPoint.Win.Spread.TabStripPolicy.Never
            SpdComm.SetFocusIndicator(Me.spdMeisai)
            SpdComm.ChangeInputmap(Me.spdMeisai)
            ' Block selection is off and the selection model allows one cell, so only the single
            ' cell the overlay editor covers is selected.
            Me.spdMeisai.SelectionBlockOptions = FarPoint.Win.Spread.SelectionBlockOptions.None

            Me.spdMeisai.ActiveSheet.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
            With Me.spdMeisai.ActiveSheet.Models.Selection
                .SelectionPolicy = FarPoint.Win.Spread.Model.SelectionPolicy.Single
                .SelectionUnit = FarPoint.Win.Spread.Model.SelectionUnit.Cell
            End With
            Me.spdMeisai.ActiveSheet.OperationMode = FarPoint.Win.Spread.OperationMode.Normal

            'Namedスタイル作成
            If SpdComm.AddNamedStyle_CheckBox(Me.spdMeisai, C_STYLENAME_DELCHK, WK_ErrMsg, False, FarPoint.Win.Spread.CellHorizontalAlignment.Center, FarPoint.Win.Spread.CellVerticalAlignment.Center) <> 0 Then Exit Function
            If SpdComm.AddNamedStyle_Text(Me.spdMeisai, C_STYLENAME_TEXT, WK_ErrMsg, 255, True, FarPoint.Win.Spread.CellHorizontalAlignment.Left, FarPoint.Win.Spread.CellVerticalAlignment.Center) <> 0 Then Exit Function
            If SpdComm.AddNamedStyle_Currency(Me.spdMeisai, C_STYLENAME_TANKA, FK01.gKetaTANKA_SYOSU_DISP, 0, 999999999, True, WK_ErrMsg, True, True, True, FarPoint.Win.Spread.CellHorizontalAlignment.Right, FarPoint.Win.Spread.CellVerticalAlignment.Center, CType(2, FarPoint.Win.Spread.CellType.LeadingZero)) <> 0 Then Exit Function

            With Me.spdMeisai.ActiveSheet
                ' The HinNm2 and HinBnrNm headers take the configured titles, the same titles
                ' ShowSetumei uses in its help texts.
                .ColumnHeader.Cells(0, enmCol.HinNm2).Text = FK01.gstrKIKAKU_TITLE
                .ColumnHeader.Cells(0, enmCol.HinBnrNm).Text = FK01.gstrHIN_BNR1

                ' Sets 22 columns (Cnter 21 plus one) and no rows. Rows are added only by the load
                ' completion handler and SpdAddRow.
                .ColumnCount = enmCol.Cnter + 1
                .RowCount = 0

                ' The four hidden columns carry data rather than display: the change flag, the
                ' unit name, the tax code used for tax-included prices, and the Cnter marker. The
                ' arrow, Home and End handlers skip hidden columns.
                .Columns(enmCol.HenkoFlg).Visible = False '変更フラグ
                .Columns(enmCol.TaniNm).Visible = False '単位
                .Columns(enmCol.KazeiUriCd).Visible = False '課税区分
                .Columns(enmCol.Cnter).Visible = False
            End With

            SetSpdDefine = 0

        Catch ex As Exception
            Dim T As New System.Diagnostics.StackTrace(True)
            WK_ErrMsg = ex.Message & vbCrLf & vbCrLf & T.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & T.GetFrame(0).GetMethod.Name
        Finally
            If WK_ErrMsg <> "" Then
                MessageBox.Show(WK_ErrMsg, "得意先別商品単価登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Function
#End Region

#Region "計数項目のセルを未入力可にするメソッド"
    '********************************************************************************
    '概　要：計数項目のセルを未入力可にするメソッド
    '引　数： 
    '戻り値：
    '備　考：
    '********************************************************************************
    Private Function SetSpdCellLock(ByVal PI_FirstRow As Integer,
                                    ByVal PI_LastRow As Integer,
                                    ByRef PO_ErrMsg As String) As Integer
        ' Sets which cells of rows PI_FirstRow through PI_LastRow accept input. Returns 0, or -255
        ' with PO_ErrMsg set.
        Dim WK_ColFirst As Integer
        Dim WK_ColLast As Integer

        SetSpdCellLock = -255

        Try
            PO_ErrMsg = ""

            'まず全角カラムを括る
            SpdComm.SetCellState(Me.spdMeisai.ActiveSheet, PI_FirstRow, enmCol.DelBtn, PI_LastRow, enmCol.DelBtn, SpdComm.genmCellState.Editable_Skip)
            ' The delete checkbox is unlocked so it can be toggled in the grid itself, since no
            ' overlay editor exists for it.
            Me.spdMeisai.ActiveSheet.Cells(PI_FirstRow, enmCol.DelBtn, PI_LastRow, enmCol.DelBtn).Locked = False
            ' Every column from HinCd to the end is made editable first, and the calls below then
            ' lock the read-only ones, so this order must be kept.
            SpdComm.SetCellState(Me.spdMeisai.ActiveSheet, PI_FirstRow, enmCol.HinCd, PI_LastRow, Me.spdMeisai.ActiveSheet.ColumnCount - 1, SpdComm.genmCellState.Editable_NoSkip)
            ' When all products are shown, every row is an existing product, so its code is
            ' locked. Otherwise the code stays editable only for a new row, judged from the Cnter
            ' of PI_FirstRow for the whole range.
            If Me.m_allHin = True Then
                SpdComm.SetCellState(Me.spdMeisai.ActiveSheet, PI_FirstRow, enmCol.HinCd, PI_LastRow, enmCol.HinCd, SpdComm.genmCellState.UnEditable_Skip)
            Else
                If Me.spdMeisai.ActiveSheet.Cells(PI_FirstRow, enmCol.Cnter).Text <> "-1" Then
                    SpdComm.SetCellState(Me.spdMeisai.ActiveSheet, PI_FirstRow, enmCol.HinCd, PI_LastRow, enmCol.HinCd, SpdComm.genmCellState.UnEditable_Skip)
                End If
            End If

            '計数項目を括る

            WK_ColFirst = enmCol.HinRm
            ' Locks columns 3 to 9, which hold the descriptive fields and the standard and
            ' customer-type rental tax-excluded prices. The next ranges lock 11 to 12, 14 to 15
            ' and 17 to 18 in the same way.
            WK_ColLast = enmCol.HanbTnkNukiRent
            SpdComm.SetCellState(Me.spdMeisai.ActiveSheet, PI_FirstRow, WK_ColFirst, PI_LastRow, WK_ColLast, SpdComm.genmCellState.UnEditable_Skip)

            WK_ColFirst = enmCol.HuriTnkKomiRent
            WK_ColLast = enmCol.HanbTnkKomiRent
            SpdComm.SetCellState(Me.spdMeisai.ActiveSheet, PI_FirstRow, WK_ColFirst, PI_LastRow, WK_ColLast, SpdComm.genmCellState.UnEditable_Skip)

            WK_ColFirst = enmCol.HuriTnkNuki
            WK_ColLast = enmCol.HanbTnkNuki
            SpdComm.SetCellState(Me.spdMeisai.ActiveSheet, PI_FirstRow, WK_ColFirst, PI_LastRow, WK_ColLast, SpdComm.genmCellState.UnEditable_Skip)

            WK_ColFirst = enmCol.HuriTnkKomi
            WK_ColLast = enmCol.HanbTnkKomi
            SpdComm.SetCellState(Me.spdMeisai.ActiveSheet, PI_FirstRow, WK_ColFirst, PI_LastRow, WK_ColLast, SpdComm.genmCellState.UnEditable_Skip)

            ' After the four ranges, the visible editable columns besides the delete checkbox are
            ' HinCd on new rows and the customer prices at 10, 13, 16 and 19. These are exactly
            ' the columns SetEditor gives an editor.
            SetSpdCellLock = 0
        Catch ex As Exception
            Dim T As New System.Diagnostics.StackTrace(True)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & T.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & T.GetFrame(0).GetMethod.Name
        End Try
    End Function
#End Region

#Region "モードチェンジ"
    '********************************************************************************
    '概　要：画面のモードに応じコントロールの活性・非活性を設定する
    '引　数：[In]変更したいモード
    '戻り値：
    '備　考：
    '********************************************************************************
    Private Sub SubChangeMode(ByVal PI_Mode As MyMode)

        ' Applies the control states for the mode, then stores the mode in m_mode. An unknown mode
        ' changes no controls and shows a message, and m_mode is assigned either way.
        Dim WK_ErrMsg As String = ""

        Try

            '指定されたモードによりコントロールの変更
            Select Case PI_Mode
                Case MyMode.InitErr
                    ' After a failed load, the key panel pnl1 is hidden and F5 through F11 are all
                    ' set out of use.
                    Me.pnl1.Visible = False

                    Me.SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F5, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    Me.SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F6, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    Me.SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F7, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    Me.SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F8, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    Me.SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F9, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    Me.SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F10, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    Me.SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F11, FRM_COM01_001.SyoriBtnState.OutOfUse)

                Case MyMode.Init
                    ' Customer-entry state: the key group is shown and editable, the grid is
                    ' hidden, and only F10 is usable.
                    Me.grpKey.Visible = True
                    Me.grpMeisai.Visible = False

                    Me.txtTokskCd.ReadOnly = False
                    Me.cboSortOrder.ReadOnly = False
                    Me.chkUseKakeRate.Enabled = True
                    Me.chkAllHin.Enabled = True
                    Me.btnKakutei.Enabled = True

                    Me.SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F5, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    Me.SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F6, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    Me.SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F7, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    Me.SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F8, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    Me.SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F9, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    Me.SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F10, FRM_COM01_001.SyoriBtnState.CanUse)
                    Me.SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F11, FRM_COM01_001.SyoriBtnState.OutOfUse)

                    ' Puts the caret in the customer code field.
                    Me.ActiveControl = Me.txtTokskCd

                Case MyMode.Kakutei
                    ' Grid-entry state: the search keys are frozen so the captured customer and
                    ' options keep matching the screen. F5 save, F6 cancel and F10 output are
                    ' usable. FormClosing also tests whether F5 is enabled before asking to
                    ' confirm.
                    Me.txtTokskCd.ReadOnly = True
                    Me.cboSortOrder.ReadOnly = True
                    Me.chkUseKakeRate.Enabled = False
                    Me.chkAllHin.Enabled = False
                    Me.btnKakutei.Enabled = False

                    Me.SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F5, FRM_COM01_001.SyoriBtnState.CanUse)
                    Me.SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F6, FRM_COM01_001.SyoriBtnState.CanUse)
                    Me.SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F7, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    Me.SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F8, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    Me.SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F9, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    Me.SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F10, FRM_COM01_001.SyoriBtnState.CanUse)
                    Me.SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F11, FRM_COM01_001.SyoriBtnState.OutOfUse)

                Case Else
                    WK_ErrMsg = "入力パラメータが不正です。" & vbCrLf & "PI_Mode = " & CInt(PI_Mode) & "  SubChangeModeプロシージャ"

            End Select

            Me.m_mode = PI_Mode

        Catch ex As Exception
            Dim T As New System.Diagnostics.StackTrace(True)
            WK_ErrMsg = ex.Message & vbCrLf & vbCrLf & T.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & T.GetFrame(0).GetMethod.Name
        Finally
            If WK_ErrMsg <> "" Then
                MessageBox.Show(WK_ErrMsg, "得意先別商品単価登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub
#End Region

#Region "スプレッドのイベント"
    ''' <summary>
    ''' Fires for the delete checkbox. SetLineBackColor flags the row and either locks it or reopens
    ''' its cells.
    ''' </summary>
    Private Sub spdMeisai_ButtonClicked(sender As Object, e As FarPoint.Win.Spread.EditorNotifyEventArgs) Handles spdMeisai.ButtonClicked
        Call SetLineBackColor(e.Row)
    End Sub

    ''' <summary>
    ''' Column and row size changes move the overlay editor to the new cell bounds.
    ''' </summary>
    Private Sub spdMeisai_ColumnWidthChanged(sender As Object, e As FarPoint.Win.Spread.ColumnWidthChangedEventArgs) Handles spdMeisai.ColumnWidthChanged
        Me.ResizeEditor()
    End Sub

    Private Sub spdMeisai_RowHeightChanged(sender As Object, e As FarPoint.Win.Spread.RowHeightChangedEventArgs) Handles spdMeisai.RowHeightChanged
        Me.ResizeEditor()
    End Sub

    Private Sub spdMeisai_Enter(sender As Object, e As EventArgs) Handles spdMeisai.Enter
        '//クリックからフォーカスが来た場合、エディタがアクティブでないと再度クリックしないとスプレッドにアクティブセルが設定されない不具合の対策
        If Me.m_SpdMouseDownFlg = False AndAlso Me.m_curEditor IsNot Nothing AndAlso Me.m_curEditor.Visible = True AndAlso Me.m_curEditor.Enabled = True Then
            ' Focus that reaches the grid by keyboard is handed to the visible editor. After a
            ' click the flag is set, so focus stays in the grid and the click can set the active
            ' cell.
            Me.ActiveControl = Me.m_curEditor

        End If
        ' The flag is cleared here so the next keyboard entry is not mistaken for a click.
        Me.m_SpdMouseDownFlg = False

        Me.ShowSetumei(Me.m_curRow, Me.m_curCol)
    End Sub

    Private Sub spdMeisai_EnterCell(sender As Object, e As FarPoint.Win.Spread.EnterCellEventArgs) Handles spdMeisai.EnterCell
        ' EnterCell opens the editor for the new cell. LeaveCell, below, has already committed the
        ' old one.
        Me.m_SpdMouseDownFlg = False
        Me.ShowEditor(e.Row, e.Column)
    End Sub

    ''' <summary>
    ''' Arrow, Enter, Home and End pressed on the grid itself go through the same navigation as keys
    ''' pressed in the overlay editors.
    ''' </summary>
    Private Sub spdMeisai_KeyDown(sender As Object, e As KeyEventArgs) Handles spdMeisai.KeyDown
        Call Me.FncItiranKeyDown(sender, e)
    End Sub

    Private Sub spdMeisai_LeaveCell(sender As Object, e As FarPoint.Win.Spread.LeaveCellEventArgs) Handles spdMeisai.LeaveCell
        Me.m_SpdMouseDownFlg = False
        ' Commits the editor value to its cell before the grid moves to another cell.
        Me.HideEditor(True)
    End Sub

    Private Sub spdMeisai_LeftChange(sender As Object, e As FarPoint.Win.Spread.LeftChangeEventArgs) Handles spdMeisai.LeftChange
        If Me.m_curEditor IsNot Nothing Then
            ' Horizontal scrolling moves only the unfrozen columns, so the editor is repositioned
            ' only when its column lies past the frozen ones. TopChange does the same for rows.
            If Me.m_curCol >= Me.spdMeisai.ActiveSheet.FrozenColumnCount Then
                Me.ResizeEditor()
            End If
        End If
    End Sub

    Private Sub spdMeisai_MouseDown(sender As Object, e As MouseEventArgs) Handles spdMeisai.MouseDown
        Me.m_SpdMouseDownFlg = True
    End Sub

    Private Sub spdMeisai_TopChange(sender As Object, e As FarPoint.Win.Spread.TopChangeEventArgs) Handles spdMeisai.TopChange
        If Me.m_curEditor IsNot Nothing Then
            If Me.m_curRow >= Me.spdMeisai.ActiveSheet.FrozenRowCount Then
                Me.ResizeEditor()
            End If
        End If
    End Sub
#End Region

#Region "エディタをセットして表示・アクティブにする"
    '********************************************************************************
    '概　要：エディタをセットして表示・アクティブにする
    '引　数：[In]行（0~）
    '      ：[In]列（0~）
    '戻り値：
    '備　考：
    '********************************************************************************
    Private Sub ShowEditor(ByVal PI_Row As Integer, ByVal PI_Col As Integer)

        ' Activates cell (PI_Row, PI_Col), scrolls it into view and lays the matching overlay
        ' editor over it, loaded with the cell value. Out-of-range coordinates are ignored, so
        ' callers may pass m_curRow plus or minus one without checking.
        Dim WK_ErrMsg As String = ""
        Dim WK_Rect As Rectangle

        Try
            If PI_Row < 0 Or Me.spdMeisai.ActiveSheet.RowCount <= PI_Row Or
                PI_Col < 0 Or Me.spdMeisai.ActiveSheet.ColumnCount <= PI_Col Then Exit Sub

            'あたらしいセルである場合
            If Not (Me.m_curCol = PI_Col And Me.m_curRow = PI_Row) Then
                ' The help line changes only when the cell changes, so reopening the editor on the
                ' same cell leaves its text as it is.
                Me.m_curCol = PI_Col
                Me.m_curRow = PI_Row
                Me.ShowSetumei(PI_Row, PI_Col)
            End If

            ' Cleared before SetEditor, so a cell without an editor ends with Nothing, which
            ' Finally turns into grid focus.
            Me.m_curEditor = Nothing

            'セルをアクティブにする→セルを表示する
            Me.spdMeisai.ActiveSheet.SetActiveCell(PI_Row, PI_Col)
            Me.spdMeisai.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Nearest, FarPoint.Win.Spread.HorizontalPosition.Nearest)

            'エディタ取得
            Call Me.SetEditor()
            ' Locked cells and the delete checkbox end here, and Finally leaves focus on the grid.
            If Me.m_curEditor Is Nothing Then Exit Sub

            'エディタに現在の値をセットする
            If TypeOf Me.m_curEditor Is GrapeCity.Win.Editors.GcComboBox Then
                'nop
            ElseIf TypeOf Me.m_curEditor Is GrapeCity.Win.Editors.GcNumber Then
                ' The numeric editor takes the cell Value through CDec. A value CDec cannot
                ' convert throws, and the Catch reports it.
                CType(Me.m_curEditor, GrapeCity.Win.Editors.GcNumber).Value = CDec(Me.spdMeisai.ActiveSheet.Cells(PI_Row, PI_Col).Value)
            Else
                Me.m_curEditor.Text = Me.spdMeisai.ActiveSheet.Cells(PI_Row, PI_Col).Text
            End If

            '位置 / 大きさ
            WK_Rect = SpdComm.GetCellRectangle(Me.spdMeisai, Me.spdMeisai.ActiveSheet, PI_Row, PI_Col)
            ' The editor sits 4 pixels inside the cell. For example, a cell at (100, 50) sized 80
            ' by 20 gives an editor at (104, 54) sized 76 by 16.
            Me.m_curEditor.Top = WK_Rect.Top + 4
            Me.m_curEditor.Left = WK_Rect.Left + 4
            Me.m_curEditor.Width = WK_Rect.Width - 4
            Me.m_curEditor.Height = WK_Rect.Height - 4

            Me.m_curEditor.BringToFront()
            Me.m_curEditor.Show()
            Me.ActiveControl = Me.m_curEditor

        Catch ex As Exception
            Dim T As New System.Diagnostics.StackTrace(True)
            WK_ErrMsg = ex.Message & vbCrLf & vbCrLf & T.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & T.GetFrame(0).GetMethod.Name
        Finally
            If WK_ErrMsg <> "" Then
                MessageBox.Show(WK_ErrMsg, "得意先別商品単価登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            ' Focus is set again here, so it lands on the editor even after an error message, or
            ' on the grid when no editor applies.
            If Me.m_curEditor IsNot Nothing Then
                Me.ActiveControl = Me.m_curEditor
            Else
                Me.ActiveControl = Me.spdMeisai
            End If
        End Try
    End Sub
#End Region

#Region "表示中のエディタのサイズを変更する"
    '********************************************************************************
    '概　要：スプレッドの列幅・行幅が変わったときにエディタの表示位置を更新する
    '引　数：なし
    '戻り値：
    '備　考：
    '********************************************************************************
    Private Sub ResizeEditor()

        ' Keeps the editor aligned with the cell at m_curRow and m_curCol after a resize or a
        ' scroll.
        Dim WK_Rect As Rectangle

        WK_Rect = SpdComm.GetCellRectangle(Me.spdMeisai, Me.spdMeisai.ActiveSheet, Me.m_curRow, Me.m_curCol)
        ' A rectangle whose left or top is 0 or less is treated as off screen, so the editor is
        ' committed and hidden. When the cell returns and no editor is open, ShowEditor rebuilds
        ' one.
        If WK_Rect.Left <= 0 Or WK_Rect.Top <= 0 Then
            Me.HideEditor(True)

        ElseIf Me.m_curEditor Is Nothing Then
            Me.ShowEditor(Me.m_curRow, Me.m_curCol)

        Else
            ' Uses the same 4-pixel offsets as ShowEditor.
            Me.m_curEditor.Top = WK_Rect.Top + 4
            Me.m_curEditor.Left = WK_Rect.Left + 4
            Me.m_curEditor.Width = WK_Rect.Width - 4
            Me.m_curEditor.Height = WK_Rect.Height - 4
        End If
    End Sub
#End Region

#Region "エディタをセットする"
    '********************************************************************************
    '概　要：エディタをセットする
    '引　数：なし
    '戻り値：なし
    '備　考：
    '********************************************************************************
    Private Sub SetEditor()

        ' Chooses the editor from m_curCol after checking the cell state that SetSpdCellLock set.
        ' Cells that cannot be edited get Nothing.
        If SpdComm.GetCellState_Editable(Me.spdMeisai.ActiveSheet, Me.m_curRow, Me.m_curCol) = False Then
            Me.m_curEditor = Nothing
            Exit Sub
        End If

        Select Case Me.m_curCol
            Case enmCol.HinCd
                ' The product code uses the code-lookup editor. All four customer price columns
                ' share the numeric editor.
                Me.m_curEditor = Me.txtItiranMstCd
            Case enmCol.UriTnkNukiRent, enmCol.UriTnkKomiRent
                Me.m_curEditor = Me.txtItiranNum
            Case enmCol.UriTnkNuki, enmCol.UriTnkKomi
                Me.m_curEditor = Me.txtItiranNum
            ' Any other editable cell, including the delete checkbox, gets no overlay editor and
            ' is handled by the grid directly.
            Case Else
                Me.m_curEditor = Nothing
        End Select
    End Sub
#End Region

#Region "アクティブなエディタを非表示にして、必要なら内容をセルに反映する"
    '********************************************************************************
    '概　要：アクティブなエディタを非表示にして、必要なら内容をセルに反映する
    '引　数：[In]SpreadにFocusを合わす場合true、それ以外 False
    '戻り値：
    '備　考：
    '********************************************************************************
    Private Sub HideEditor(Optional ByVal PI_SpdFocus As Boolean = True)

        ' Commits the editor value to the cell, hides the editor and clears m_curEditor. With no
        ' editor open it does nothing, so a second call has no effect.
        Dim WK_ErrMsg As String = ""

        Try
            If Me.m_curEditor Is Nothing Then Exit Sub

            ' This must run before the editor is hidden and before m_curEditor is cleared, because
            ' CellUpdateFromEditor reads both.
            Me.CellUpdateFromEditor()

            '親にフォーカスを合わせる
            Me.ActiveControl = Me.spdMeisai
            ' The grid takes focus first so the editor is not the active control when it
            ' disappears.
            Me.m_curEditor.Hide()
            ' PI_SpdFocus only decides this second focus assignment. The grid already received
            ' focus above.
            If PI_SpdFocus = True Then
                Me.ActiveControl = Me.spdMeisai
            End If
            Me.m_curEditor = Nothing

        Catch ex As Exception
            Dim T As New System.Diagnostics.StackTrace(True)
            WK_ErrMsg = ex.Message & vbCrLf & vbCrLf & T.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & T.GetFrame(0).GetMethod.Name
        Finally
            If WK_ErrMsg <> "" Then
                MessageBox.Show(WK_ErrMsg, "得意先別商品単価登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub
#End Region

#Region "アクティブセルの内容を編集する"
    '********************************************************************************
    '概　要：アクティブセルの内容を編集する
    '引　数：
    '戻り値：
    '備　考：
    '- 値が変わっていたら変更フラグを1にする
    '********************************************************************************
    Private Sub CellUpdateFromEditor()
        ' Copies the editor text into the current cell when it differs, marks the row changed, and
        ' recalculates dependent cells. A new product code fills in the row's product data, and a
        ' tax-excluded customer price fills in its tax-included partner.
        Dim WK_ErrMsg As String = ""
        Dim WK_Henkou As Boolean = False
        Dim WK_Num As Decimal
        Dim WK_Tanka As Decimal
        Dim WK_KazeiCBP As Integer
        Dim WK_KazeiCL As Integer

        Try
            If Me.m_curEditor Is Nothing Then Exit Sub
            '変更が未確定なのでフォーカスをダミーコントロールへ移す
            Me.ActiveControl = Me.txtDummy

            '再度フォーカスを戻す
            Me.ActiveControl = Me.m_curEditor

            With Me.spdMeisai.ActiveSheet
                '変化チェック
                If Me.m_curEditor.Name = "txtItiranMstCd" Then
                    ' CdCheck resolves the typed product code before its text is compared with the
                    ' cell.
                    Me.txtItiranMstCd.CdCheck()
                End If

                If TypeOf Me.m_curEditor Is GrapeCity.Win.Editors.GcNumber Then
                    ' The cell shows thousands separators but the editor text does not, so commas
                    ' are removed before comparing. A cell showing "1,200" against editor text
                    ' "1200" counts as unchanged.
                    If Replace(Trim(.Cells(Me.m_curRow, Me.m_curCol).Text), ",", "") <> Trim(Me.m_curEditor.Text) Then
                        WK_Henkou = True
                        .Cells(Me.m_curRow, Me.m_curCol).Text = Trim(Me.m_curEditor.Text)
                    End If
                Else
                    ' Text cells compare trimmed values, so adding or removing outer spaces alone
                    ' does not mark a change.
                    If Trim(.Cells(Me.m_curRow, Me.m_curCol).Text) <> Trim(Me.m_curEditor.Text) Then
                        WK_Henkou = True
                        .Cells(Me.m_curRow, Me.m_curCol).Text = Trim(Me.m_curEditor.Text)
                    End If
                End If

                '値変化無しであれば終了
                If WK_Henkou = True Then
                    '変更フラグ
                    .Cells(Me.m_curRow, enmCol.HenkoFlg).Value = 1
                    '変更行背景色
                    .RowHeader.Rows(Me.m_curRow).BackColor = FK01.gcolorChangeRow

                    ' Lookups and recalculation run only when the value actually changed.
                    Select Case Me.m_curCol
                        '商品コードを触ったら商品情報を取得
                        Case enmCol.HinCd
                            ' Loads names, the tax code and the standard prices for the typed
                            ' code. When the edited row is the last one, a new blank row is
                            ' appended, keeping an empty input row below the one just filled.
                            Me.SetHinInfo(Me.txtItiranMstCd.Text, Me.m_curRow)
                            If Me.m_curRow = .RowCount - 1 Then
                                Me.SpdAddRow()
                            End If

                        '税抜単価から税込単価を求める
                        Case enmCol.UriTnkNuki
                            ' For example, a tax-excluded 1000 at a rate of 10 gives 1000 × 110 /
                            ' 100 = 1100 in UriTnkKomi. FK01_RoundDecimal rounds the result to
                            ' gKetaTANKA_SYOSU_DISP decimals using the customer's m_tokKNG_HSU_FL.
                            ' The rate comes from the row's KazeiUriCd as of today's date.
                            WK_Num = CDec(.Cells(Me.m_curRow, enmCol.UriTnkNuki).Value)
                            ' When the rate lookup fails, the tax-included cell keeps its previous
                            ' value and Finally shows the lookup message left in WK_ErrMsg.
                            If m_clsKazei.GetZeirit(.Cells(Me.m_curRow, enmCol.KazeiUriCd).Text, Format(Now, "yyyyMMdd"), WK_KazeiCBP, WK_ErrMsg) <> 0 Then Exit Sub
                            WK_Tanka = CDec(FK01.FK01_RoundDecimal(CDbl(WK_Num * (100 + WK_KazeiCBP) / 100), FK01.gKetaTANKA_SYOSU_DISP, m_clsTokTnk.m_tokKNG_HSU_FL))
                            .Cells(Me.m_curRow, enmCol.UriTnkKomi).Value = WK_Tanka

                        Case enmCol.UriTnkNukiRent
                            ' Applies the same calculation to the rental pair, writing
                            ' UriTnkKomiRent. Editing a tax-included price changes only that cell.
                            WK_Num = CDec(.Cells(Me.m_curRow, enmCol.UriTnkNukiRent).Value)
                            If m_clsKazei.GetZeirit(.Cells(Me.m_curRow, enmCol.KazeiUriCd).Text, Format(Now, "yyyyMMdd"), WK_KazeiCL, WK_ErrMsg) <> 0 Then Exit Sub
                            WK_Tanka = CDec(FK01.FK01_RoundDecimal(CDbl(WK_Num * (100 + WK_KazeiCL) / 100), FK01.gKetaTANKA_SYOSU_DISP, m_clsTokTnk.m_tokKNG_HSU_FL))
                            .Cells(Me.m_curRow, enmCol.UriTnkKomiRent).Value = WK_Tanka

                    End Select

                End If

            End With

        Catch ex As Exception
            Dim T As New System.Diagnostics.StackTrace(True)
            WK_ErrMsg = ex.Message & vbCrLf & vbCrLf & T.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & T.GetFrame(0).GetMethod.Name
        Finally
            If WK_ErrMsg <> "" Then
                MessageBox.Show(WK_ErrMsg, "得意先別商品単価登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub
#End Region

#Region "変更した行の行背景色と画面入力可否項目を制御する"
    '********************************************************************************
    '概　要：指定した行の行背景色と画面入力可否項目を制御する
    '引　数：[In]PI_Row : 対象行
    '戻り値：
    '備　考：
    '********************************************************************************
    Private Sub SetLineBackColor(ByVal PI_Row As Integer)
        ' Called after the delete checkbox is clicked. It marks row PI_Row as changed and colours
        ' its header, then either locks the row for deletion or reapplies the normal locks.
        Dim WK_ErrMsg As String = ""

        Try
            With Me.spdMeisai.ActiveSheet
                .RowHeader.Rows(PI_Row).BackColor = FK01.gcolorChangeRow

                '削除チェック状態によるコントロール制御
                .Cells(PI_Row, enmCol.HenkoFlg).Value = "1"

                ' A checked row has every cell from HinCd rightward locked and painted in the
                ' deleted-row colour, leaving only the checkbox usable.
                If CBool(.Cells(PI_Row, enmCol.DelBtn).Value) = True Then
                    SpdComm.SetCellState(Me.spdMeisai.ActiveSheet, PI_Row, enmCol.HinCd, PI_Row, .ColumnCount - 1, SpdComm.genmCellState.UnEditable_Skip)
                    .Cells(PI_Row, enmCol.HinCd, PI_Row, .ColumnCount - 1).BackColor = SpdComm.spdDeathRowBackColor
                Else
                    ' An unchecked row goes back to the standard locks. Its flag stays 1, so
                    ' saving still updates a stored row or inserts a new one.
                    If Me.SetSpdCellLock(PI_Row, PI_Row, WK_ErrMsg) < 0 Then Exit Sub
                End If
            End With

        Catch ex As Exception
            Dim T As New System.Diagnostics.StackTrace(True)
            WK_ErrMsg = ex.Message & vbCrLf & vbCrLf & T.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & T.GetFrame(0).GetMethod.Name
        Finally
            If WK_ErrMsg <> "" Then
                MessageBox.Show(WK_ErrMsg, "得意先別商品単価登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub
#End Region

#Region "スプレッドに行を追加する"
    '********************************************************************************
    '概　要：スプレッドに行を追加する
    '引　数：
    '戻り値：0=ｵｰｹｰ、0以外=エラー
    '備　考：
    '********************************************************************************
    Private Function SpdAddRow() As Integer

        ' Appends one blank input row at the bottom, with styles, borders, zero prices and Cnter
        ' -1 so it counts as new. Returns 0 or -255.
        Dim WK_ErrMsg As String = ""
        Dim WK_Row As Integer
        SpdAddRow = -255

        Try
            With Me.spdMeisai.ActiveSheet
                .AddRows(.RowCount, 1)
                WK_Row = .RowCount - 1

                .Cells(WK_Row, enmCol.DelBtn).StyleName = C_STYLENAME_DELCHK
                ' The text style is applied to the whole row first, and the two price ranges are
                ' then overwritten with the unit-price style.
                .Cells(WK_Row, enmCol.HinCd, WK_Row, .ColumnCount - 1).StyleName = C_STYLENAME_TEXT
                .Cells(WK_Row, enmCol.HuriTnkNukiRent, WK_Row, enmCol.UriTnkKomiRent).StyleName = C_STYLENAME_TANKA
                .Cells(WK_Row, enmCol.HuriTnkNuki, WK_Row, enmCol.UriTnkKomi).StyleName = C_STYLENAME_TANKA
                ' Borders separate the price groups at columns 11, 13 and 17, matching what the
                ' load completion handler draws on loaded rows.
                .Cells(WK_Row, enmCol.HuriTnkKomiRent).Border = New FarPoint.Win.LineBorder(Color.Black, 1, True, False, False, False)
                .Cells(WK_Row, enmCol.UriTnkKomiRent).Border = New FarPoint.Win.LineBorder(Color.Black, 1, False, False, True, False)
                .Cells(WK_Row, enmCol.HuriTnkKomi).Border = New FarPoint.Win.LineBorder(Color.Black, 1, True, False, False, False)

                .Cells(WK_Row, enmCol.HuriTnkNukiRent, WK_Row, enmCol.UriTnkKomiRent).Value = 0
                .Cells(WK_Row, enmCol.HuriTnkNuki, WK_Row, enmCol.UriTnkKomi).Value = 0
                ' A Cnter of -1 keeps HinCd editable in SetSpdCellLock and makes KousinTokskHinTnk
                ' issue an insert for the row.
                .Cells(WK_Row, enmCol.Cnter).Value = -1
                If Me.SetSpdCellLock(WK_Row, WK_Row, WK_ErrMsg) < 0 Then Exit Function
            End With

            SpdAddRow = 0

        Catch ex As Exception
            Dim T As New System.Diagnostics.StackTrace(True)
            WK_ErrMsg = ex.Message & vbCrLf & vbCrLf & T.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & T.GetFrame(0).GetMethod.Name
        Finally
            If WK_ErrMsg <> "" Then
                MessageBox.Show(WK_ErrMsg, "得意先別商品単価登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Function
#End Region

#Region "説明文表示"
    '********************************************************************************
    '概　要：[In]行（0～)
    '      ：[In]列（0～)
    '戻り値：
    '備　考：
    '********************************************************************************
    Private Sub ShowSetumei(ByVal PI_Row As Integer,
                            ByVal PI_Col As Integer)

        ' Writes the help text for column PI_Col into lblSetumei, and PI_Row is not used. Texts
        ' for standard and customer-type prices vary with m_useKakeRate. The customer-type texts
        ' include the price type name that txtTokskCd_Validated puts in lblTkaSyurui or
        ' lblTkaSyuruiRent.
        Select Case PI_Col
            Case enmCol.DelBtn
                lblSetumei.Text = "【削除】この行を削除する場合はチェックをつけてください"
            Case enmCol.HinCd
                lblSetumei.Text = "【商品ｺｰﾄﾞ】得意先別単価を設定する商品コードを指定してください"
            Case enmCol.HinRm
                lblSetumei.Text = "【商品略名】商品の略名です"
            Case enmCol.HinNm2
                lblSetumei.Text = "【" & FK01.gstrKIKAKU_TITLE & "】商品の" & FK01.gstrKIKAKU_TITLE & "です"
            Case enmCol.HinBnrNm
                lblSetumei.Text = "【" & FK01.gstrHIN_BNR1 & "】商品の" & FK01.gstrHIN_BNR1 & "です"
            Case enmCol.TaniNm
                lblSetumei.Text = "【単位】商品の単位です"
            Case enmCol.KazeiUriRm
                lblSetumei.Text = "【課税区分】商品の課税区分です"

                ' 標準売上単価系
            Case enmCol.HuriTnkNukiRent
                If Me.m_useKakeRate = True Then
                    lblSetumei.Text = "【[ﾚﾝﾀﾙ]標準売上単価(税抜)】商品の[ﾚﾝﾀﾙ]標準売上単価(税抜)に得意先の掛率を掛けた金額です"
                Else
                    lblSetumei.Text = "【[ﾚﾝﾀﾙ]標準売上単価(税抜)】商品の[ﾚﾝﾀﾙ]標準売上単価(税抜)です"
                End If

            Case enmCol.HuriTnkKomiRent
                If Me.m_useKakeRate = True Then
                    lblSetumei.Text = "【[ﾚﾝﾀﾙ]標準売上単価(税込)】商品の[ﾚﾝﾀﾙ]標準売上単価(税込)に得意先の掛率を掛けた金額です"
                Else
                    lblSetumei.Text = "【[ﾚﾝﾀﾙ]標準売上単価(税込)】商品の[ﾚﾝﾀﾙ]標準売上単価(税込)です"
                End If

                ' レンタル単価系
            Case enmCol.HanbTnkNukiRent
                If Me.m_useKakeRate = True Then
                    lblSetumei.Text = "【[ﾚﾝﾀﾙ]" & lblTkaSyuruiRent.Text & "(税抜)】この得意先が採用している[ﾚﾝﾀﾙ]単価(税抜)に得意先の掛率を掛けた金額です"
                Else
                    lblSetumei.Text = "【[ﾚﾝﾀﾙ]" & lblTkaSyuruiRent.Text & "(税抜)】この得意先が採用している[ﾚﾝﾀﾙ]単価(税抜)です"
                End If
            Case enmCol.HanbTnkKomiRent
                If Me.m_useKakeRate = True Then
                    lblSetumei.Text = "【[ﾚﾝﾀﾙ]" & lblTkaSyuruiRent.Text & "(税込)】この得意先が採用している[ﾚﾝﾀﾙ]単価(税込)に得意先の掛率を掛けた金額です"
                Else
                    lblSetumei.Text = "【[ﾚﾝﾀﾙ]" & lblTkaSyuruiRent.Text & "(税込)】この得意先が採用している[ﾚﾝﾀﾙ]単価(税込)です"
                End If

            Case enmCol.UriTnkNukiRent
                lblSetumei.Text = "【[ﾚﾝﾀﾙ]単価(税抜)】この得意先の税抜き[ﾚﾝﾀﾙ]商品単価です"
            Case enmCol.UriTnkKomiRent
                lblSetumei.Text = "【[ﾚﾝﾀﾙ]単価(税込)】この得意先の税込み[ﾚﾝﾀﾙ]商品単価です"


                ' 標準売上単価系
            Case enmCol.HuriTnkNuki
                If Me.m_useKakeRate = True Then
                    lblSetumei.Text = "【[販売]標準売上単価(税抜)】商品の[販売]標準売上単価(税抜)に得意先の掛率を掛けた金額です"
                Else
                    lblSetumei.Text = "【[販売]標準売上単価(税抜)】商品の[販売]標準売上単価(税抜)です"
                End If

            Case enmCol.HuriTnkKomi
                If Me.m_useKakeRate = True Then
                    lblSetumei.Text = "【[販売]標準売上単価(税込)】商品の[販売]標準売上単価(税込)に得意先の掛率を掛けた金額です"
                Else
                    lblSetumei.Text = "【[販売]標準売上単価(税込)】商品の[販売]標準売上単価(税込)です"
                End If

                ' 売上単価系
            Case enmCol.HanbTnkNuki
                If Me.m_useKakeRate = True Then
                    lblSetumei.Text = "【[販売]" & lblTkaSyurui.Text & "(税抜)】この得意先が採用している[販売]単価(税抜)に得意先の掛率を掛けた金額です"
                Else
                    lblSetumei.Text = "【[販売]" & lblTkaSyurui.Text & "(税抜)】この得意先が採用している[販売]単価(税抜)です"
                End If

            Case enmCol.HanbTnkKomi
                If Me.m_useKakeRate = True Then
                    lblSetumei.Text = "【[販売]" & lblTkaSyurui.Text & "(税込)】この得意先が採用している[販売]単価(税込)に得意先の掛率を掛けた金額です"
                Else
                    lblSetumei.Text = "【[販売]売上単価(税込)】この得意先が採用している[販売]単価(税込)です"
                    lblSetumei.Text = "【[販売]" & lblTkaSyurui.Text & "(税込)】この得意先が採用している[販売]単価(税込)です"
                End If

            Case enmCol.UriTnkNuki
                lblSetumei.Text = "【[販売]単価(税抜)】この得意先の税抜き[販売]商品単価です"
            Case enmCol.UriTnkKomi
                lblSetumei.Text = "【[販売]単価(税込)】この得意先の税込み[販売]商品単価です"
            ' Hidden and unlisted columns clear the text.
            Case Else
                lblSetumei.Text = ""
        End Select

    End Sub
#End Region

#Region "コントロールEnter処理(説明表示)"
    '********************************************************************************
    '概　要：
    '引　数：
    '戻り値：
    '備　考：
    '********************************************************************************
    Private Sub txtCd_Enter(sender As Object, e As EventArgs) Handles _
        txtTokskCd.Enter, cboSortOrder.Enter, chkAllHin.Enter, chkUseKakeRate.Enter, btnKakutei.Enter

        ' The text is chosen by control name, so renaming one of these controls leaves its help
        ' line empty.
        Select Case CType(sender, Control).Name
            Case "txtTokskCd"
                lblSetumei.Text = "【得意先】得意先別商品単価を設定する得意先を指定してください"
            Case "cboSortOrder"
                lblSetumei.Text = "【表示順】商品を表示する順序を選択してください"
            Case "chkAllHin"
                lblSetumei.Text = "【全商品を表示する】チェックをONにすると得意先別単価が登録されていない商品も表示します。商品数によっては表示まで時間がかかります"
            Case "chkUseKakeRate"
                lblSetumei.Text = "【得意先単価掛率で表示する】得意先マスタに掛率が設定されている場合は掛率を掛けた金額で表示します"
            Case "btnKakutei"
                lblSetumei.Text = "【単価入力へ進む】クリックすると商品を表示します"
            Case Else
                lblSetumei.Text = ""
        End Select
    End Sub

    Private Sub btnF5_Enter(sender As Object, e As EventArgs) Handles btnF5.Enter, btnF6.Enter, btnF7.Enter, btnF8.Enter, btnF9.Enter, btnF10.Enter, btnF11.Enter, btnF12.Enter

        ' Function keys with no task show an empty help line.
        Select Case CType(sender, Control).Name
            Case "btnF5"
                Me.lblSetumei.Text = "【登録】入力内容を保存します"
            Case "btnF6"
                Me.lblSetumei.Text = "【取消】入力内容を破棄して得意先指定に戻ります"
            Case "btnF7"
                Me.lblSetumei.Text = ""
            Case "btnF8"
                Me.lblSetumei.Text = ""
            Case "btnF9"
                Me.lblSetumei.Text = ""
            Case "btnF10"
                Me.lblSetumei.Text = "【出力】エクセル出力、テキスト出力をします"
            Case "btnF11"
                Me.lblSetumei.Text = ""
            Case "btnF12"
                Me.lblSetumei.Text = "【終了】入力/変更内容を破棄してこの画面を終了します"
            Case Else
                Me.lblSetumei.Text = ""
        End Select
    End Sub


#End Region

#Region "商品指定コントロールのイベント"
    '********************************************************************************
    '概　要：商品指定コントロールのイベント
    '引　数：
    '戻り値：
    '備　考：
    '********************************************************************************
    Private Sub txtJigyouCd_KeyDown(sender As Object, e As KeyEventArgs) Handles txtItiranMstCd.KeyDown, txtItiranNum.KeyDown, txtItiranNum.KeyDownArrow, txtItiranStr.KeyDown
        ' Shared key handler for the overlay editors. Enter in the product-code editor with a code
        ' that resolves to empty opens the lookup as if F4 were pressed. Every other key goes to
        ' FncItiranKeyDown for grid navigation.
        Dim WK_ErrMsg As String = ""
        Dim WK_KeyEventArgs As KeyEventArgs

        Try

            '商品選択時のEnter
            If Me.ActiveControl.Name = "txtItiranMstCd" And e.KeyCode = Keys.Enter Then
                Call txtItiranMstCd.CdCheck()
                If Me.txtItiranMstCd.Text = "" Then
                    ' The key is marked handled and FncItiranKeyDown is skipped, so the editor
                    ' stays on this cell while the lookup opens.
                    e.Handled = True
                    WK_KeyEventArgs = New KeyEventArgs(Keys.F4)
                    Me.txtItiranMstCd.ShowSansyo(WK_KeyEventArgs)
                    Exit Sub
                End If
            End If

            Call Me.FncItiranKeyDown(sender, e)

        Catch ex As Exception
            Dim T As New System.Diagnostics.StackTrace(True)
            WK_ErrMsg = ex.Message & vbCrLf & vbCrLf & T.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & T.GetFrame(0).GetMethod.Name
        Finally
            If WK_ErrMsg <> "" Then
                MessageBox.Show(WK_ErrMsg, "得意先別商品単価登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub
#End Region

#Region "タブ移動の制御"
    ''' <summary>
    ''' Tab from an overlay editor moves focus to the control that follows the grid, not to the
    ''' control after the editor, and returning True consumes the key. An editor is recognised by
    ''' the first nine characters of its name, "txtItiran" or "cboItiran". Other keys and controls
    ''' get default processing.
    ''' </summary>
    Protected Overrides Function ProcessDialogKey(ByVal keyData As Keys) As Boolean
        If Mid(Me.ActiveControl.Name, 1, 9) = "txtItiran" Or Mid(Me.ActiveControl.Name, 1, 9) = "cboItiran" Then
            If keyData = Keys.Tab Then
                '//タブキー操作の場合はグリッドにフォーカスを設定する
                Me.SelectNextControl(Me.spdMeisai, True, True, True, True)
                Return True
            Else
                Return MyBase.ProcessDialogKey(keyData)
            End If
        Else
            Return MyBase.ProcessDialogKey(keyData)
        End If
    End Function
#End Region

#Region "スプレッドKeyDown処理"
    '********************************************************************************
    '概　要：スプレッドのキーダウン処理
    '引　数：[In]sender
    '      ：[In]e
    '戻り値：True  : 処理済み
    '      ：False  : 未処理
    '備　考：
    '********************************************************************************
    Private Function FncItiranKeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) As Boolean

        ' Moves the overlay editor around the grid. Each move commits the current cell with
        ' HideEditor and opens the target with ShowEditor. Returns e.Handled, which is True when
        ' this method took the key.
        Dim WK_ErrMsg As String = ""
        Dim intRow As Integer       '行(0～)
        Dim intCol As Integer       '列(0～)

        Try
            'カスタムコントロールでドロップダウン中は処理を抜ける
            If CtlDef.GetCustomControlIsDroppedDown(sender) Then Exit Try

            ' While a custom control's drop-down is open the keys belong to the list, so no move
            ' is made.
            Select Case e.KeyCode
                Case Keys.Enter
                    If e.Control = False AndAlso e.Alt = False AndAlso e.Shift = False Then
                        '//改行しない
                        e.Handled = True

                        Call Me.HideEditor(True)
                        ' The target cell comes from SpdComm.SubSearchNextCell, starting at
                        ' m_curRow and m_curCol.
                        Call SpdComm.SubSearchNextCell(Me.spdMeisai.ActiveSheet, Me.m_curRow, Me.m_curCol, intRow, intCol)
                        Call Me.ShowEditor(intRow, intCol)
                    End If

                Case Keys.Up
                    If e.Control = False AndAlso e.Alt = False AndAlso e.Shift = False Then
                        ' Stops at the first row, and the matching check below stops Down at the
                        ' last row, so the key then stays with the control.
                        If Me.m_curRow = 0 Then Exit Try

                        e.Handled = True
                        Call Me.HideEditor(True)

                        intRow = Me.m_curRow - 1
                        intCol = Me.m_curCol
                        Call Me.ShowEditor(intRow, intCol)
                    End If

                Case Keys.Down
                    If e.Control = False AndAlso e.Alt = False AndAlso e.Shift = False Then
                        If Me.m_curRow = Me.spdMeisai.ActiveSheet.RowCount - 1 Then Exit Try

                        e.Handled = True
                        Call Me.HideEditor(True)

                        intRow = Me.m_curRow + 1
                        intCol = Me.m_curCol
                        Call Me.ShowEditor(intRow, intCol)
                    End If

                Case Keys.Left
                    If e.Control = False AndAlso e.Alt = False AndAlso e.Shift = False Then
                        If Me.m_curCol = 0 Then Exit Try

                        'テキストボックスで前方選択中であれば処理を抜ける
                        If TypeOf (sender) Is GrapeCity.Win.Editors.GcTextBox Then
                            With CType(sender, GrapeCity.Win.Editors.GcTextBox)
                                ' Left stays inside the editor while the caret is past the start
                                ' or text is selected. The cell is left only from caret position 0
                                ' with no selection.
                                If .SelectionStart <> 0 Or .SelectionLength <> 0 Then Exit Try
                            End With

                        ElseIf TypeOf (sender) Is GrapeCity.Win.Editors.GcNumber Then
                            With CType(sender, GrapeCity.Win.Editors.GcNumber)
                                If .SelectionStart <> 0 Or .SelectionLength <> 0 Then Exit Try
                            End With
                        End If

                        e.Handled = True
                        Call Me.HideEditor(True)

                        intRow = Me.m_curRow
                        intCol = Me.m_curCol
                        ' Scans left for the nearest visible column. From KazeiUriRm (7), for
                        ' example, it skips the hidden TaniNm (6) and lands on HinBnrNm (5). If no
                        ' column is visible, the column stays the same.
                        For intRet As Integer = Me.m_curCol - 1 To 0 Step -1
                            If Me.spdMeisai.ActiveSheet.Columns(intRet).Visible = True Then
                                intCol = intRet
                                Exit For
                            End If
                        Next
                        Call Me.ShowEditor(intRow, intCol)
                    End If

                Case Keys.Right
                    If e.Control = False AndAlso e.Alt = False AndAlso e.Shift = False Then
                        If Me.m_curCol = Me.spdMeisai.ActiveSheet.ColumnCount - 1 Then Exit Try

                        'テキストボックスで後方選択中であれば処理を抜ける
                        If TypeOf (sender) Is GrapeCity.Win.Editors.GcTextBox Then
                            With CType(sender, GrapeCity.Win.Editors.GcTextBox)
                                ' Right leaves the cell only when the caret is at the end of the
                                ' text and nothing is selected.
                                If .SelectionStart <> .Text.Length Or .SelectionLength <> 0 Then Exit Try
                            End With

                        ElseIf TypeOf (sender) Is GrapeCity.Win.Editors.GcNumber Then
                            With CType(sender, GrapeCity.Win.Editors.GcNumber)
                                If .SelectionStart <> .Text.Length Or .SelectionLength <> 0 Then Exit Try
                            End With
                        End If

                        e.Handled = True
                        Call Me.HideEditor(True)

                        intRow = Me.m_curRow
                        intCol = Me.m_curCol
                        ' From HinBnrNm (5), the hidden TaniNm (6) is skipped and KazeiUriRm (7)
                        ' is chosen.
                        For intRet As Integer = Me.m_curCol + 1 To Me.spdMeisai.ActiveSheet.Columns.Count - 1
                            If Me.spdMeisai.ActiveSheet.Columns(intRet).Visible = True Then
                                intCol = intRet
                                Exit For
                            End If
                        Next
                        Call Me.ShowEditor(intRow, intCol)
                    End If

                Case Keys.Home
                    If e.Control = False AndAlso e.Alt = False AndAlso e.Shift = False Then
                        If Me.m_curCol = 0 Then Exit Try

                        'テキストボックスで前方選択中であれば処理を抜ける
                        If TypeOf (sender) Is GrapeCity.Win.Editors.GcTextBox Then
                            With CType(sender, GrapeCity.Win.Editors.GcTextBox)
                                If .SelectionStart <> 0 Or .SelectionLength <> 0 Then Exit Try
                            End With

                        ElseIf TypeOf (sender) Is GrapeCity.Win.Editors.GcNumber Then
                            With CType(sender, GrapeCity.Win.Editors.GcNumber)
                                If .SelectionStart <> 0 Or .SelectionLength <> 0 Then Exit Try
                            End With
                        End If

                        e.Handled = True
                        Call Me.HideEditor(True)

                        intRow = Me.m_curRow
                        ' Home jumps to the delete column, not to column 0, because HenkoFlg at 0
                        ' is hidden.
                        intCol = enmCol.DelBtn
                        Call Me.ShowEditor(intRow, intCol)
                    End If

                Case Keys.End

                    If e.Control = False AndAlso e.Alt = False AndAlso e.Shift = False Then
                        If Me.m_curCol = Me.spdMeisai.ActiveSheet.ColumnCount - 1 Then Exit Try

                        'テキストボックスで後方選択中であれば処理を抜ける
                        If TypeOf (sender) Is GrapeCity.Win.Editors.GcTextBox Then
                            With CType(sender, GrapeCity.Win.Editors.GcTextBox)
                                If .SelectionStart <> .Text.Length Or .SelectionLength <> 0 Then Exit Try
                            End With

                        ElseIf TypeOf (sender) Is GrapeCity.Win.Editors.GcNumber Then
                            With CType(sender, GrapeCity.Win.Editors.GcNumber)
                                If .SelectionStart <> .Text.Length Or .SelectionLength <> 0 Then Exit Try
                            End With
                        End If

                        e.Handled = True
                        Call Me.HideEditor(True)

                        intRow = Me.m_curRow
                        intCol = Me.m_curCol
                        ' Scans from the rightmost column back toward the current one, so Cnter
                        ' (21) and KazeiUriCd (20) are skipped and End lands on UriTnkKomi (19).
                        For intRet As Integer = Me.spdMeisai.ActiveSheet.ColumnCount - 1 To Me.m_curCol + 1 Step -1
                            If Me.spdMeisai.ActiveSheet.Columns(intRet).Visible = True Then
                                intCol = intRet
                                Exit For
                            End If
                        Next
                        Call Me.ShowEditor(intRow, intCol)
                    End If

            End Select

        Catch ex As Exception
            Dim T As New System.Diagnostics.StackTrace(True)
            WK_ErrMsg = ex.Message & vbCrLf & vbCrLf & T.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & T.GetFrame(0).GetMethod.Name
        Finally
            If WK_ErrMsg <> "" Then
                MessageBox.Show(WK_ErrMsg, "得意先別商品単価登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
        Return e.Handled
    End Function
#End Region

#Region "SansyoSelectedイベント処理"
    Private Sub txtItiranMstCd_SansyoSelected(ByRef sender As Object, Cd As String) Handles txtItiranMstCd.SansyoSelected
        ' Runs when a product is chosen from the lookup. It writes the short name the lookup
        ' returned, then loads the rest of the row's product data for that code.
        With Me.spdMeisai.ActiveSheet
            Select Case Me.m_curCol

                Case enmCol.HinCd
                    .Cells(Me.m_curRow, enmCol.HinRm).Text = Me.txtItiranMstCd.m_Rm
                    Me.SetHinInfo(Me.txtItiranMstCd.Text, Me.m_curRow)
            End Select
        End With

    End Sub
#End Region

#Region "画面クリア"
    '********************************************************************************
    '概　要：画面クリア
    '引　数：
    '      ：[Out]PO_ErrMsg : エラーメッセージ
    '戻り値：
    '備　考：
    '********************************************************************************
    Private Sub InitControl(ByRef PO_ErrMsg As String)

        Try
            ' Resets only the message. It is called after a save, before switching to Init mode.
            PO_ErrMsg = ""

        Catch ex As Exception
            Dim T As New System.Diagnostics.StackTrace(True)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & T.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & T.GetFrame(0).GetMethod.Name
        End Try

    End Sub
#End Region

#Region "チェック"
#Region "[F5:更新]ボタン押下処理"
    '********************************************************************************
    '概　要：[F5:更新]ボタン押下処理
    '引　数：
    '戻り値：
    '備　考：
    '********************************************************************************
    Protected Overrides Sub SubF5Syori()

        ' Save: commits any open edit, disables the form with a wait cursor and progress display,
        ' validates, and hands the database work to bgWorkerKousin. WK_Progress tells Finally
        ' whether the worker now owns restoring the form.
        Dim WK_ErrMsg As String = ""
        Dim WK_Progress As Boolean = False

        Try

            '//エディタ非表示
            Me.HideEditor(True)

            Me.lblSetumei.Text = ""      '//説明を空白に

            '//画面制御
            Me.Enabled = False                              '//画面をDisable状態に
            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
            Me.Ani_ProgressRev1.StartDsp()                  '//プログレスバー開始

            If Me.FncErrCheck_Kousin < 0 Then
                ' On a validation error, FncErrCheck_Kousin has already placed the editor and
                ' shown the message. WK_Progress is still False, so Finally re-enables the form.
                Exit Sub
            End If

            'DB更新
            WK_Progress = True
            ' From here on, bgWorkerKousin_RunWorkerCompleted re-enables the form and ends the
            ' progress display.
            Me.bgWorkerKousin.RunWorkerAsync()

        Catch ex As Exception
            Dim T As New System.Diagnostics.StackTrace(True)
            WK_ErrMsg = ex.Message & vbCrLf & vbCrLf & T.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & T.GetFrame(0).GetMethod.Name
        Finally
            If WK_ErrMsg <> "" Then
                MessageBox.Show(WK_ErrMsg, "得意先別商品単価登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            If WK_Progress = False Then
                Me.Enabled = True
                Me.Cursor = Cursors.Default
                Me.Ani_ProgressRev1.EndDsp()
            End If
        End Try

    End Sub
#End Region

#Region "[F6:取消]ボタン押下処理"
    '********************************************************************************
    '概　要：[F6:取消]ボタン押下処理
    '引　数：なし
    '戻り値：なし
    '備　考：なし
    '********************************************************************************
    Protected Overrides Sub SubF6Syori()

        ' Cancel: after confirmation the grid contents are abandoned and the screen returns to
        ' customer entry without saving. Answering No reopens the editor where it was.
        Dim WK_ErrMsg As String = ""

        Try
            '//エディタ非表示
            Me.HideEditor(True)

            'あれば表示内容を破棄しますか？
            If MessageBox.Show("表示内容を破棄してよろしいですか？", "得意先別商品単価登録", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = DialogResult.No Then
                If Me.m_curRow < 0 Then
                    Me.ShowEditor(0, enmCol.HinCd)
                Else
                    Me.ShowEditor(Me.m_curRow, Me.m_curCol)
                End If
                Exit Sub
            End If

            ' Init mode re-enables the key controls and hides the grid. The rows remain in the
            ' sheet until the next load resets RowCount.
            Me.txtTokskCd.ReadOnly = False
            Me.SubChangeMode(MyMode.Init)

        Catch ex As Exception
            Dim T As New System.Diagnostics.StackTrace(True)
            WK_ErrMsg = ex.Message & vbCrLf & vbCrLf & T.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & T.GetFrame(0).GetMethod.Name
        Finally
            If WK_ErrMsg <> "" Then
                MessageBox.Show(WK_ErrMsg, "得意先別商品単価登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub
#End Region

#Region "[F7:]ボタン押下処理"
    '********************************************************************************
    '概　要：[F7:]ボタン押下処理
    '引　数：なし
    '戻り値：なし
    '備　考：なし
    '********************************************************************************
    Protected Overrides Sub SubF7Syori()

    End Sub
#End Region

#Region "[F8:]ボタン押下処理"
    '********************************************************************************
    '概　要：[F8:]ボタン押下処理
    '引　数：なし
    '戻り値：なし
    '備　考：なし
    '********************************************************************************
    Protected Overrides Sub SubF8Syori()

    End Sub
#End Region

#Region "[F9:]ボタン押下処理"
    '********************************************************************************
    '概　要：[F9:]ボタン押下処理
    '引　数：なし
    '戻り値：なし
    '備　考：なし
    '********************************************************************************
    Protected Overrides Sub SubF9Syori()

    End Sub
#End Region

#Region "[F10:出力]ボタン押下処理"
    '********************************************************************************
    '概　要：[F10:出力]ボタン押下処理
    '引　数：なし
    '戻り値：なし
    '備　考：なし
    '********************************************************************************
    Protected Overrides Sub SubF10Syori()
        ' Opens the output dialog FRM_M54_002 modally, preset with this customer and the rate
        ' option and with txtCd1 and txtCd2 empty. F10 shows as in use while the dialog is open
        ' and is set back to usable in Finally, even after an error.
        Dim WK_ErrMsg As String = ""

        Try
            Dim WK_FormJky As New FRM_M54_002()
            WK_FormJky.txtTokskCd.Text = Me.txtTokskCd.Text
            WK_FormJky.txtTokskCd.CdCheck()
            WK_FormJky.txtCd1.Text = ""
            WK_FormJky.txtCd1.CdCheck()
            WK_FormJky.txtCd2.Text = ""
            WK_FormJky.txtCd2.CdCheck()
            WK_FormJky.chkUseKakeRate.Checked = Me.chkUseKakeRate.Checked
            Me.SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F10, FRM_COM01_001.SyoriBtnState.InUse)
            WK_FormJky.ShowDialog(Me)
            WK_FormJky.Dispose()
        Catch ex As Exception
            Dim T As New System.Diagnostics.StackTrace(True)
            WK_ErrMsg = ex.Message & vbCrLf & vbCrLf & T.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & T.GetFrame(0).GetMethod.Name
        Finally
            If WK_ErrMsg <> "" Then
                MessageBox.Show(WK_ErrMsg, "得意先別商品単価登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            Me.SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F10, FRM_COM01_001.SyoriBtnState.CanUse)
        End Try

    End Sub
#End Region

#Region "[F11:]ボタン押下処理"
    '********************************************************************************
    '概　要：[F11:]ボタン押下処理
    '引　数：なし
    '戻り値：なし
    '備　考：なし
    '********************************************************************************
    Protected Overrides Sub SubF11Syori()

    End Sub
#End Region

#Region "エラーチェック 得意先指定"
    '********************************************************************************
    '概　要：エラーチェック 得意先指定
    '引　数：なし
    '戻り値：
    '備　考：
    '********************************************************************************
    Private Function FncErrCheck_Key() As Integer

        ' Returns 0 when a customer code is entered. Otherwise it shows a message, focuses the
        ' field and returns -255.
        Dim WK_ErrMsg As String = ""
        FncErrCheck_Key = -255

        Try
            If Me.txtTokskCd.Text = "" Then
                MessageBox.Show("得意先を入力して下さい",
                            "得意先別商品単価登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.ActiveControl = Me.txtTokskCd
                Exit Try
            End If

            FncErrCheck_Key = 0

        Catch ex As Exception
            Dim T As New System.Diagnostics.StackTrace(True)
            WK_ErrMsg = ex.Message & vbCrLf & vbCrLf & T.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & T.GetFrame(0).GetMethod.Name
        Finally
            If WK_ErrMsg <> "" Then
                MessageBox.Show(WK_ErrMsg, "得意先別商品単価登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Function
#End Region

#Region "エラーチェック 入力チェック"
    '********************************************************************************
    '概　要：エラーチェック 入力チェック
    '引　数：なし
    '戻り値：
    '備　考：
    '********************************************************************************
    Private Function FncErrCheck_Kousin() As Integer

        ' Validates the grid before saving and returns 0 or -255. An error tied to a cell
        ' re-enables the form, opens the editor on that cell and then shows the message. Other
        ' errors only show the message.
        Dim WK_ErrMsg As String = ""
        Dim WK_Row As Integer = -1
        Dim WK_Col As Integer = -1
        Dim intRow As Integer
        Dim intCol As Integer
        FncErrCheck_Kousin = -255

        Try
            With Me.spdMeisai.ActiveSheet
                ' When only registered products are shown and there are no rows, there is nothing
                ' to save.
                If Me.chkAllHin.Checked = False AndAlso
                    .RowCount = 0 Then
                    WK_ErrMsg = "明細を1行以上入力して下さい。"
                    WK_Row = 0
                    WK_Col = enmCol.HinCd
                    Exit Try
                End If


                If Me.m_allHin = False Then
                    ' The last row is the blank input row from SpdAddRow and is not checked. Only
                    ' new rows not marked for deletion are checked, because stored rows keep their
                    ' product code locked.
                    For intRow = 0 To .RowCount - 2
                        If CBool(.Cells(intRow, enmCol.DelBtn).Value) = False _
                            AndAlso CInt(.Cells(intRow, enmCol.Cnter).Value) = -1 Then

                            If .Cells(intRow, enmCol.HinCd).Text = "" Then
                                WK_ErrMsg = "商品ｺｰﾄﾞを入力して下さい。"
                                WK_Row = intRow
                                WK_Col = enmCol.HinCd
                                Exit Try
                            End If

                            ' The code is compared with every earlier row, stored or new. For
                            ' example, codes A, B and A in rows 0 to 2, with row 2 new, stop at
                            ' row 2. Here the variable intCol serves as the earlier row's index.
                            For intCol = 0 To intRow - 1

                                If .Cells(intCol, enmCol.HinCd).Text = .Cells(intRow, enmCol.HinCd).Text Then
                                    WK_ErrMsg = "商品ｺｰﾄﾞが重複しています"
                                    WK_Row = intRow
                                    WK_Col = enmCol.HinCd
                                    Exit Try
                                End If

                            Next
                        End If
                    Next
                End If

            End With

            FncErrCheck_Kousin = 0

        Catch ex As Exception
            Dim T As New System.Diagnostics.StackTrace(True)
            WK_ErrMsg = ex.Message & vbCrLf & vbCrLf & T.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & T.GetFrame(0).GetMethod.Name
        Finally
            ' SubF5Syori disabled the form, so it is re-enabled before the editor can take focus.
            If WK_Row <> -1 And WK_Col <> -1 Then
                Me.Enabled = True
                Me.ActiveControl = Me.spdMeisai
                Me.ShowEditor(WK_Row, WK_Col)
                If WK_ErrMsg <> "" Then
                    MessageBox.Show(WK_ErrMsg, "得意先別商品単価登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    WK_ErrMsg = ""
                End If
            End If
            If WK_ErrMsg <> "" Then
                MessageBox.Show(WK_ErrMsg, "得意先別商品単価登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Function
#End Region
#End Region

#Region "更新"
    '
    '更新関連
    '
#Region "得意先別商品単価更新"
    ''' <summary>
    ''' Turns the changed grid rows into add, update or delete instructions and writes them in one
    ''' transaction through TokskHinTnkWriteList. Runs on the save worker and returns 0 or -255.
    ''' </summary>
    Private Function KousinTokskHinTnk() As Integer
        Dim WK_ErrMsg As String = ""
        Dim intRet As Integer
        Dim WK_TokskTnklist As New List(Of CLS_M54_TokskTnk.gtypTokskTnk)
        Dim WK_TokskTnk As New CLS_M54_TokskTnk.gtypTokskTnk
        Dim intRowMax As Integer
        Dim intRow As Integer
        KousinTokskHinTnk = -255

        Try
            With Me.spdMeisai.ActiveSheet
                If Me.m_allHin = True Then
                    ' When all products are shown, every row is a product row. Otherwise the
                    ' trailing blank input row is excluded.
                    intRowMax = .RowCount - 1
                Else
                    intRowMax = .RowCount - 2

                End If

                For intRow = 0 To intRowMax
                    WK_TokskTnk.Initialize()

                    ' For a flagged row: a new row not marked for deletion is added, and a new row
                    ' marked for deletion gets no instruction. A stored row is deleted when marked
                    ' and updated otherwise. Rows without the flag get no instruction.
                    If CInt(.Cells(intRow, enmCol.HenkoFlg).Value) = 1 Then
                        If .Cells(intRow, enmCol.Cnter).Text = "-1" Then
                            If CBool(.Cells(intRow, enmCol.DelBtn).Value) = False Then
                                WK_TokskTnk.KousinSiji = MstDef.defKousin.Add
                            End If
                        Else
                            If CBool(.Cells(intRow, enmCol.DelBtn).Value) = True Then
                                WK_TokskTnk.KousinSiji = MstDef.defKousin.Del
                            Else
                                WK_TokskTnk.KousinSiji = MstDef.defKousin.Upd
                            End If
                        End If
                    End If

                    ' Only rows with an instruction are sent. A delete carries just the customer
                    ' and product codes.
                    If WK_TokskTnk.KousinSiji <> 0 Then

                        WK_TokskTnk.TOKSK_CD = Me.m_tokskCd
                        WK_TokskTnk.HIN_CD = .Cells(intRow, enmCol.HinCd).Text
                        If WK_TokskTnk.KousinSiji = MstDef.defKousin.Add _
                            Or WK_TokskTnk.KousinSiji = MstDef.defKousin.Upd Then
                            ' Only the four customer prices and Cnter come from the grid. The
                            ' standard and customer-type price columns are display only.
                            WK_TokskTnk.URI_TNK_NUKI_RENT = CDec(.Cells(intRow, enmCol.UriTnkNukiRent).Value)
                            WK_TokskTnk.URI_TNK_KOMI_RENT = CDec(.Cells(intRow, enmCol.UriTnkKomiRent).Value)
                            WK_TokskTnk.URI_TNK_NUKI = CDec(.Cells(intRow, enmCol.UriTnkNuki).Value)
                            WK_TokskTnk.URI_TNK_KOMI = CDec(.Cells(intRow, enmCol.UriTnkKomi).Value)
                            WK_TokskTnk.CNTER = CInt(.Cells(intRow, enmCol.Cnter).Value)
                        End If
                        WK_TokskTnklist.Add(WK_TokskTnk)
                    End If

                Next

            End With
            intRet = Me.TokskHinTnkWriteList(WK_TokskTnklist, WK_ErrMsg)

            If intRet < 0 Then Exit Try

            KousinTokskHinTnk = 0

        Catch ex As Exception
            Dim T As New System.Diagnostics.StackTrace(True)
            WK_ErrMsg = ex.Message & vbCrLf & vbCrLf & T.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & T.GetFrame(0).GetMethod.Name
        Finally
            If WK_ErrMsg <> "" Then
                MessageBox.Show(WK_ErrMsg,
                    "得意先別商品単価登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Function

#End Region

#Region "得意先別商品単価 追加・更新・削除処理"
    '********************************************************************************
    '概　要：得意先別商品単価 追加・更新・削除処理（複数レコード処理）
    '引　数：[In]PI_WriteList : 書き込みデータ
    '        [Out]PO_ErrMsg : エラーメッセージ
    '戻り値：0=ｵｰｹｰ、0以外=エラー
    '備　考：
    '********************************************************************************
    Private Function TokskHinTnkWriteList(ByRef PI_WriteData As List(Of CLS_M54_TokskTnk.gtypTokskTnk),
                                    ByRef PO_ErrMsg As String) As Integer

        ' Applies each instruction in list order inside one transaction, and the first failure
        ' stops the loop. Finally rolls back whenever the result is not 0 while the transaction is
        ' open.
        Dim intRet As Integer
        Dim WK_TokskTnk As CLS_M54_TokskTnk.gtypTokskTnk
        Dim intRow As Integer
        Dim WK_IsTrans As Boolean
        TokskHinTnkWriteList = -255
        WK_IsTrans = False

        Try
            PO_ErrMsg = ""

            'データが無い場合は終了
            If PI_WriteData Is Nothing Then
                ' A missing or empty list succeeds without opening a transaction.
                TokskHinTnkWriteList = 0
                Exit Try
            End If

            If PI_WriteData.Count = 0 Then
                TokskHinTnkWriteList = 0
                Exit Try
            End If

            'トランザクション開始
            If m_clsTokTnk.m_Com01.BeginTrans() <> 0 Then
                PO_ErrMsg = "トランザクションの開始に失敗しました。"
                Exit Try
            End If
            WK_IsTrans = True

            For intRow = 0 To PI_WriteData.Count - 1
                WK_TokskTnk = PI_WriteData(intRow)
                With WK_TokskTnk
                    Select Case .KousinSiji
                        Case MstDef.defKousin.Del
                            ' Each operation is logged before it runs, so a batch that is rolled
                            ' back still leaves its log entries.
                            FK01_WriteOpeLog("削除", "得意先コード: " & Me.txtTokskCd.Text & ", 商品コード: " & WK_TokskTnk.HIN_CD)
                            intRet = m_clsTokTnk.FncDelete(WK_TokskTnk, False, PO_ErrMsg)
                            If intRet <> 0 Then Exit Try

                        Case MstDef.defKousin.Add
                            FK01_WriteOpeLog("追加", "得意先コード: " & Me.txtTokskCd.Text & ", 商品コード: " & WK_TokskTnk.HIN_CD)
                            intRet = m_clsTokTnk.FncInsert(WK_TokskTnk, False, PO_ErrMsg)
                            If intRet <> 0 Then Exit Try

                        Case MstDef.defKousin.Upd
                            FK01_WriteOpeLog("更新", "得意先コード: " & Me.txtTokskCd.Text & ", 商品コード: " & WK_TokskTnk.HIN_CD)
                            intRet = m_clsTokTnk.FncUpdate(WK_TokskTnk, False, PO_ErrMsg)
                            If intRet <> 0 Then Exit Try

                    End Select
                End With
            Next

            'トランザクション
            If m_clsTokTnk.m_Com01.Commit() <> 0 Then
                PO_ErrMsg = "トランザクションのコミットに失敗しました。"
                Exit Try
            End If
            ' The flag is cleared only after a successful commit, so a failed commit is also
            ' rolled back in Finally.
            WK_IsTrans = False

            TokskHinTnkWriteList = 0

        Catch ex As Exception
            Dim T As New System.Diagnostics.StackTrace(True)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & T.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & T.GetFrame(0).GetMethod.Name
        Finally
            If TokskHinTnkWriteList <> 0 And WK_IsTrans = True Then
                Call m_clsTokTnk.m_Com01.RollBack()
                WK_IsTrans = False
            End If
        End Try
    End Function

#End Region

    '********************************************************************************
    '*** バックグラウンドワーカー：更新
    '********************************************************************************
#Region "DoWorkイベント 追加・更新・削除"
    '********************************************************************************
    '概　要：DoWorkイベント(追加・更新・削除処理)
    '引　数：なし
    '戻り値：なし
    '備　考：[f_Result].resultが"-255"の場合は、バックグラウンドワーカー一覧検索処理でシステムエラー発生。
    '        [f_Result].resultが"0"の場合は、バックグラウンドワーカー一覧検索処理で正常終了
    '　　　　その他の場合は呼び元にてユーザー定義エラーを表示する。
    '********************************************************************************
    Private Sub bgWorkerKousin_DoWork(sender As Object,
                      e As System.ComponentModel.DoWorkEventArgs) Handles bgWorkerKousin.DoWork

        ' -255 is stored first, so an exception leaves the system-error value for
        ' RunWorkerCompleted. Otherwise the result of KousinTokskHinTnk, 0 or -255, is passed on.
        Try
            'リターン値：システムエラーNO初期化
            e.Result = -255

            'ユーザー定義エラー（例：エラーCD）
            Dim ret As Integer = -255

            '得意先商品一覧処理
            ret = KousinTokskHinTnk()

            'リターン値：ユーザー定義エラーNO
            e.Result = ret

        Catch ex As Exception

        End Try

    End Sub
#End Region

#Region "ProgressChangedイベント 追加・更新・削除"
    '********************************************************************************
    '概　要：ProgressChangedイベント(追加・更新・削除処理)
    '引　数：なし
    '戻り値：なし
    '備　考：なし
    '********************************************************************************
    Private Sub bgWorkerKousin_ProgressChanged(sender As Object,
                               e As System.ComponentModel.ProgressChangedEventArgs) Handles bgWorkerKousin.ProgressChanged

    End Sub
#End Region

#Region "RunWorkerCompletedイベント 追加・更新・削除"
    '********************************************************************************
    '概　要：RunWorkerCompletedイベント(追加・更新・削除処理)
    '引　数：なし
    '戻り値：なし
    '備　考：[e].resultが"-255"の場合は、システムエラー発生。
    '        [e].resultが"0"の場合は、バックグラウンドワーカー追加・更新・削除処理で正常終了
    '　　　　その他の場合は呼び元にてユーザー定義エラーを表示する。
    '********************************************************************************
    Private Sub bgWorkerKousin_RunWorkerCompleted(sender As Object,
                          e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgWorkerKousin.RunWorkerCompleted

        ' A result of -255 leaves the screen through FK01_FncToTopGamenEx. Any other result clears
        ' the screen and returns to customer entry. Finally restores the form, cursor and progress
        ' display in both cases.
        Dim WK_ErrorMsg As String = ""

        Try
            'システムエラー発生？
            If CInt((e.Result)) = -255 Then
                'エラー画面へ遷移
                FK01_FncToTopGamenEx(Me.Handle, WK_ErrorMsg)
            Else

                '画面クリア
                Call InitControl(WK_ErrorMsg)
                Call SubChangeMode(MyMode.Init)

            End If


        Catch ex As Exception
            Dim T As New System.Diagnostics.StackTrace(True)
            WK_ErrorMsg = ex.Message & vbCrLf & vbCrLf & T.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & T.GetFrame(0).GetMethod.Name
        Finally
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            Me.Ani_ProgressRev1.EndDsp()
            '//エラーがある場合
            If WK_ErrorMsg <> "" Then
                MessageBox.Show(WK_ErrorMsg, "得意先別商品単価登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub
#End Region

#End Region

#Region "検索(バックグラウンドワーカー：一覧表示)"

#Region "検索ボタンクリック"
    '********************************************************************************
    '概　要：検索ボタンクリック
    '********************************************************************************
    Private Sub btnKakutei_Click(sender As Object, e As EventArgs) Handles btnKakutei.Click
        'モード:確定処理
        SubModeKakutei()
    End Sub
#End Region

#Region "モード:検索処理"
    '********************************************************************************
    '概　要：モード:検索処理（一覧検索、詳細検索）
    '********************************************************************************
    Private Sub SubModeKakutei()

        ' Starts a load: validates the customer code, logs the search, captures the options into
        ' fields and starts bgWorkerHyoji. As in SubF5Syori, WK_Progress decides whether Finally
        ' or the worker's completion handler restores the form.
        Dim WK_ErrMsg As String = ""
        Dim WK_Progress As Boolean = False

        Try
            '//エラーの初期化
            Me.lblSetumei.Text = ""      '//説明を空白に

            '//画面制御
            Me.Enabled = False                              '//画面をDisable状態に
            Me.Cursor = Cursors.WaitCursor                  'カーソルをビジー状態に
            Me.Ani_ProgressRev1.StartDsp()                   '//プログレスバー開始

            If Me.FncErrCheck_Key <> 0 Then
                Exit Sub
            End If

            '>>>ログ書込み
            FK01_WriteOpeLog("検索", "得意先コード: " & Me.txtTokskCd.Text)
            '<<<

            Me.m_tokskCd = Me.txtTokskCd.Text
            ' The check box states are copied once here. The worker, SetSpdCellLock, ShowSetumei,
            ' SetHinInfo and the save read these fields.
            If Me.chkAllHin.Checked = True Then
                Me.m_allHin = True
            Else
                Me.m_allHin = False
            End If
            If Me.chkUseKakeRate.Checked = True Then
                Me.m_useKakeRate = True
            Else
                Me.m_useKakeRate = False
            End If

            '検索のサブルーチンを呼ぶ処理
            WK_Progress = True
            Me.bgWorkerHyoji.RunWorkerAsync()

        Catch ex As Exception
            Dim T As New System.Diagnostics.StackTrace(True)
            WK_ErrMsg = ex.Message & vbCrLf & vbCrLf & T.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & T.GetFrame(0).GetMethod.Name
        Finally
            If WK_ErrMsg <> "" Then
                MessageBox.Show(WK_ErrMsg, "得意先別商品単価登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            If WK_Progress = False Then
                Me.Enabled = True
                Me.Cursor = Cursors.Default
                Me.Ani_ProgressRev1.EndDsp()
            End If
        End Try
    End Sub

#End Region

    '********************************************************************************
    '*** バックグラウンドワーカー：一覧表示
    '********************************************************************************
#Region "DoWorkイベント 一覧表示"
    '********************************************************************************
    '概　要：DoWorkイベント(一覧表示処理)
    '引　数：なし
    '戻り値：なし
    '備　考：[e].resultが"-255"の場合は、バックグラウンドワーカー一覧検索処理でシステムエラー発生。
    '        [e].resultが"0"の場合は、バックグラウンドワーカー一覧検索処理で正常終了
    '　　　　その他の場合は呼び元にてユーザー定義エラーを表示する。
    '********************************************************************************
    Private Sub bgWorkerHyoji_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bgWorkerHyoji.DoWork


        ' Loads the customer's price rows into m_tokskTnk on the worker thread, using the captured
        ' options and the selected sort order. e.Result stays -255 unless the load succeeds, or
        ' finds no customer prices when all products were not requested.
        Dim WK_ErrMsg As String = ""

        Try
            'リターン値：システムエラーNO初期化
            e.Result = -255

            'ユーザー定義エラー（例：エラーCD）
            Dim ret As Integer = -255

            '*** 得意先商品一覧処理
            m_clsTokTnk.m_Joken.Initialize()
            m_clsTokTnk.m_Joken.TokskCd = Me.m_tokskCd
            m_clsTokTnk.m_Joken.AllHin = Me.m_allHin
            m_clsTokTnk.m_Joken.UseKakeRate = Me.m_useKakeRate
            ' The combo index is passed as the sort order, so it must match enmSortOrder.
            m_clsTokTnk.m_Joken.Junjo = Me.cboSortOrder.SelectedIndex
            ret = m_clsTokTnk.GetTokskTnk(Me.m_tokskTnk, WK_ErrMsg)
            If ret <> 0 Then
                ' With all products requested, a return of 15 means the product master is empty
                ' and the load fails. With only customer prices requested it is accepted, giving
                ' an empty list and later a single blank input row.
                If ret = 15 Then        '対象データ無し
                    If Me.chkAllHin.Checked = True Then
                        MessageBox.Show("商品マスタにデータが登録されていません",
                                    "得意先別商品単価登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Exit Try
                    End If
                    '得意先別単価が無い場合はメッセージを出さない
                Else
                    Exit Try
                End If
            End If


            'リターン値：ユーザー定義エラーNO
            e.Result = 0

        Catch ex As Exception
            Dim T As New System.Diagnostics.StackTrace(True)
            WK_ErrMsg = ex.Message & vbCrLf & vbCrLf & T.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & T.GetFrame(0).GetMethod.Name
        Finally
            If WK_ErrMsg <> "" Then
                MessageBox.Show(WK_ErrMsg, "得意先別商品単価登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub
#End Region

#Region "ProgressChangedイベント 一覧表示"
    '********************************************************************************
    '概　要：ProgressChangedイベント(一覧表示処理)
    '引　数：なし
    '戻り値：なし
    '備　考：なし
    '********************************************************************************
    Private Sub bgWorkerHyoji_ProgressChanged(sender As Object, e As System.ComponentModel.ProgressChangedEventArgs) Handles bgWorkerHyoji.ProgressChanged

    End Sub
#End Region

#Region "RunWorkerCompletedイベント 一覧表示"
    '********************************************************************************
    '概　要：RunWorkerCompletedイベント(一覧表示処理)
    '引　数：なし
    '戻り値：なし
    '備　考：[e].resultが"-255"の場合は、システムエラー発生。
    '        [e].resultが"0"の場合は、バックグラウンドワーカー一覧検索処理で正常終了
    '　　　　その他の場合は呼び元にてユーザー定義エラーを表示する。
    '********************************************************************************
    Private Sub bgWorkerHyoji_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgWorkerHyoji.RunWorkerCompleted
        ' Fills the grid from m_tokskTnk, applies styles and locks, appends the input row, moves
        ' to row 0 and enters Kakutei mode. A negative result switches to InitErr and leaves
        ' through FK01_FncToTopGamenEx.
        Dim WK_ErrMsg As String = ""

        Try
            If CInt(e.Result) < 0 Then
                'F6:取消モード
                Me.SubChangeMode(MyMode.InitErr)

                FK01_FncToTopGamenEx(Me.Handle, WK_ErrMsg)
                Exit Try
            End If

            With Me.spdMeisai.ActiveSheet
                ' Setting RowCount to 0 first discards the rows of any earlier load before the
                ' grid is sized to the new list.
                .RowCount = 0
                .RowCount = Me.m_tokskTnk.Count
                ' Each "+1" column is the customer-type price beside a standard price, namely 9,
                ' 12, 18 and 15. These headers take the customer's price type names.
                .Columns.Get(enmCol.HuriTnkNukiRent + 1).Label = Me.lblTkaSyuruiRent.Text
                .Columns.Get(enmCol.HuriTnkKomiRent + 1).Label = Me.lblTkaSyuruiRent.Text
                .Columns.Get(enmCol.HuriTnkKomi + 1).Label = Me.lblTkaSyurui.Text
                .Columns.Get(enmCol.HuriTnkNuki + 1).Label = Me.lblTkaSyurui.Text

                If .RowCount <> 0 Then
                    ' Styles are applied to whole ranges before any values are written, and the
                    ' currency style overwrites the text style on both price blocks.
                    .Cells(0, enmCol.DelBtn, .RowCount - 1, enmCol.DelBtn).StyleName = C_STYLENAME_DELCHK
                    .Cells(0, enmCol.HinCd, .RowCount - 1, .ColumnCount - 1).StyleName = C_STYLENAME_TEXT
                    .Cells(0, enmCol.HuriTnkNukiRent, .RowCount - 1, enmCol.UriTnkKomiRent).StyleName = C_STYLENAME_TANKA
                    .Cells(0, enmCol.HuriTnkNuki, .RowCount - 1, enmCol.UriTnkKomi).StyleName = C_STYLENAME_TANKA
                    .Cells(0, enmCol.HuriTnkKomiRent, .RowCount - 1, enmCol.HuriTnkKomiRent).Border = New FarPoint.Win.LineBorder(Color.Black, 1, True, False, False, False)
                    .Cells(0, enmCol.UriTnkKomiRent, .RowCount - 1, enmCol.UriTnkKomiRent).Border = New FarPoint.Win.LineBorder(Color.Black, 1, False, False, True, False)
                    .Cells(0, enmCol.HuriTnkKomi, .RowCount - 1, enmCol.HuriTnkKomi).Border = New FarPoint.Win.LineBorder(Color.Black, 1, True, False, False, False)

                    For intRow As Integer = 0 To Me.m_tokskTnk.Count - 1

                        ' Text fields are trimmed. Prices and Cnter are stored as values, so CDec
                        ' and CInt can read them back while editing and saving.
                        .Cells(intRow, enmCol.HinCd).Text = Trim(Me.m_tokskTnk(intRow).HIN_CD)
                        .Cells(intRow, enmCol.HinRm).Text = Trim(Me.m_tokskTnk(intRow).HIN_RM)
                        .Cells(intRow, enmCol.HinNm2).Text = Trim(Me.m_tokskTnk(intRow).HIN_NM2)
                        .Cells(intRow, enmCol.HinBnrNm).Text = Trim(Me.m_tokskTnk(intRow).HIN_BNR_NM1)
                        .Cells(intRow, enmCol.TaniNm).Text = Trim(Me.m_tokskTnk(intRow).TANI_NM)
                        .Cells(intRow, enmCol.KazeiUriRm).Text = Trim(Me.m_tokskTnk(intRow).KAZEI_URIRM)

                        .Cells(intRow, enmCol.HuriTnkNukiRent).Value = Me.m_tokskTnk(intRow).HURI_TNK_NUKI_RENT
                        .Cells(intRow, enmCol.HanbTnkNukiRent).Value = Me.m_tokskTnk(intRow).HANB_TNK_NUKI_RENT
                        .Cells(intRow, enmCol.UriTnkNukiRent).Value = Me.m_tokskTnk(intRow).URI_TNK_NUKI_RENT
                        .Cells(intRow, enmCol.HuriTnkKomiRent).Value = Me.m_tokskTnk(intRow).HURI_TNK_KOMI_RENT
                        .Cells(intRow, enmCol.HanbTnkKomiRent).Value = Me.m_tokskTnk(intRow).HANB_TNK_KOMI_RENT
                        .Cells(intRow, enmCol.UriTnkKomiRent).Value = Me.m_tokskTnk(intRow).URI_TNK_KOMI_RENT
                        .Cells(intRow, enmCol.HuriTnkNuki).Value = Me.m_tokskTnk(intRow).HURI_TNK_NUKI
                        .Cells(intRow, enmCol.HanbTnkNuki).Value = Me.m_tokskTnk(intRow).HANB_TNK_NUKI
                        .Cells(intRow, enmCol.UriTnkNuki).Value = Me.m_tokskTnk(intRow).URI_TNK_NUKI
                        .Cells(intRow, enmCol.HuriTnkKomi).Value = Me.m_tokskTnk(intRow).HURI_TNK_KOMI
                        .Cells(intRow, enmCol.HanbTnkKomi).Value = Me.m_tokskTnk(intRow).HANB_TNK_KOMI
                        .Cells(intRow, enmCol.UriTnkKomi).Value = Me.m_tokskTnk(intRow).URI_TNK_KOMI
                        .Cells(intRow, enmCol.KazeiUriCd).Text = Trim(Me.m_tokskTnk(intRow).KAZEI_URICD)
                        .Cells(intRow, enmCol.Cnter).Value = Me.m_tokskTnk(intRow).CNTER

                    Next
                    ' The whole loaded range is locked in one call, with the code-column rule
                    ' decided by row 0's Cnter.
                    If Me.SetSpdCellLock(0, .RowCount - 1, WK_ErrMsg) < 0 Then
                        Exit Try
                    End If
                End If

            End With

            If Me.m_allHin = False Then
                ' Registered-only mode gets a blank new row for entering further products.
                ' All-products mode already lists every product.
                If Me.SpdAddRow < 0 Then
                    Exit Try
                End If
            End If

            Me.Enabled = True
            Me.Cursor = Cursors.Default
            Me.Ani_ProgressRev1.EndDsp()

            'BaseColumnのスクロールが中途半端だったため追加
            Me.spdMeisai.ActiveSheet.SetActiveCell(0, 4)
            ' Together with the activation of column 4 (HinNm2) above, aligning it top-left resets
            ' the scroll position before row 0's delete column is activated.
            Me.spdMeisai.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Top, FarPoint.Win.Spread.HorizontalPosition.Left)

            Me.spdMeisai.ActiveSheet.SetActiveCell(0, enmCol.DelBtn)
            Me.spdMeisai.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Nearest, FarPoint.Win.Spread.HorizontalPosition.Nearest)

            Me.grpMeisai.Visible = True
            ' ShowEditor on the delete column finds no editor, so focus stays on the grid at row
            ' 0.
            Call Me.ShowEditor(0, enmCol.DelBtn)
            Call Me.ShowSetumei(0, enmCol.DelBtn)

            ' Kakutei mode locks the search keys and enables F5 and F6.
            Call Me.SubChangeMode(MyMode.Kakutei)


        Catch ex As Exception
            Dim T As New System.Diagnostics.StackTrace(True)
            WK_ErrMsg = ex.Message & vbCrLf & vbCrLf & T.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & T.GetFrame(0).GetMethod.Name
        Finally
            ' The form is restored here as well, so the error paths also end with it enabled.
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            Me.Ani_ProgressRev1.EndDsp()
            '//エラーがある場合
            If WK_ErrMsg <> "" Then
                MessageBox.Show(WK_ErrMsg, "得意先別商品単価登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub
#End Region

#End Region

#Region "得意先コード入力KeyDown"

    Private Sub txtTokskCd_KeyDown(sender As Object, e As KeyEventArgs) Handles txtTokskCd.KeyDown
        ' Enter with a code moves to the next control, which raises Validated. With no code, it
        ' opens the customer lookup as if F4 were pressed.
        If e.KeyCode = Keys.Enter Then
            '参照から戻った時はkeyってない
            If Me.txtTokskCd.Text <> "" Then
                Me.SelectNextControl(Me.txtTokskCd, True, True, True, True)
            Else
                Me.txtTokskCd.ShowSansyo(New KeyEventArgs(Keys.F4))
            End If
        End If
    End Sub

#End Region

#Region "得意先コード参照後処理"
    Private Sub txtTokskCd_SansyoSelected(ByRef sender As Object, Cd As String) Handles txtTokskCd.SansyoSelected
        ' Validated is called directly so the labels and customer settings are filled before the
        ' load starts, because choosing from the lookup searches at once.
        Call Me.txtTokskCd_Validated(Nothing, Nothing)
        Call SubModeKakutei()
    End Sub
#End Region

#Region "得意先変化後処理"
    Private Sub txtTokskCd_Validated(sender As Object, e As EventArgs) Handles txtTokskCd.Validated

        ' Resolves the customer code. It clears the info labels, reads the customer record, and
        ' shows its price types, rates and tax handling. It then copies those settings to
        ' m_clsTokTnk, where CellUpdateFromEditor reads m_tokKNG_HSU_FL.
        Dim WK_ErrMsg As String = ""

        Try
            Me.lblTkaSyurui.Text = ""
            Me.lblTkaKakeRate.Text = ""
            Me.lblTaxProcFl.Text = ""
            Me.lblTkaSyuruiRent.Text = ""
            Me.lblTkaKakeRateRent.Text = ""

            If Me.txtTokskCd.Text = "" Then Exit Sub

            ' An unknown code is cleared from the field, and Finally shows the lookup's message
            ' from WK_ErrMsg.
            If m_clsToksk.GetOneToksk(Me.txtTokskCd.Text, WK_ErrMsg, MstDef.defFindSiyoKbn.All) <> 0 Then
                Me.txtTokskCd.Text = ""
                Exit Sub
            End If

            ' A price type not listed here leaves its label empty.
            Select Case m_clsToksk.myData.TKA_SYURUI
                Case FKDef.genmTokskTkaSyurui.HyojunUri : Me.lblTkaSyurui.Text = "標準売上単価"
                Case FKDef.genmTokskTkaSyurui.UriTka1 : Me.lblTkaSyurui.Text = "売上単価1"
                Case FKDef.genmTokskTkaSyurui.UriTka2 : Me.lblTkaSyurui.Text = "売上単価2"
                Case FKDef.genmTokskTkaSyurui.UriTka3 : Me.lblTkaSyurui.Text = "売上単価3"
                Case FKDef.genmTokskTkaSyurui.UriTka4 : Me.lblTkaSyurui.Text = "売上単価4"
            End Select
            ' The rate is shown as a percentage, so 80 becomes "80%".
            Me.lblTkaKakeRate.Text = m_clsToksk.myData.TKA_KAKE_RATE & "%"
            Select Case m_clsToksk.myData.TAX_PROC_FL
                Case FKDef.genmTaxProcFl.SeiqSoto : Me.lblTaxProcFl.Text = "請求時外税"
                Case FKDef.genmTaxProcFl.DenSoto : Me.lblTaxProcFl.Text = "伝票毎外税"
                Case FKDef.genmTaxProcFl.DenUti : Me.lblTaxProcFl.Text = "伝票毎内税"
                Case FKDef.genmTaxProcFl.Nasi : Me.lblTaxProcFl.Text = "税計算なし"
            End Select

            Select Case m_clsToksk.myData.TKA_SYURUI_RENT
                Case FKDef.genmTokskTkaSyurui.HyojunUri : Me.lblTkaSyuruiRent.Text = "標準売上単価"
                Case FKDef.genmTokskTkaSyurui.UriTka1 : Me.lblTkaSyuruiRent.Text = "売上単価1"
                Case FKDef.genmTokskTkaSyurui.UriTka2 : Me.lblTkaSyuruiRent.Text = "売上単価2"
                Case FKDef.genmTokskTkaSyurui.UriTka3 : Me.lblTkaSyuruiRent.Text = "売上単価3"
                Case FKDef.genmTokskTkaSyurui.UriTka4 : Me.lblTkaSyuruiRent.Text = "売上単価4"
            End Select
            Me.lblTkaKakeRateRent.Text = m_clsToksk.myData.TKA_KAKE_RATE_RENT & "%"

            m_clsTokTnk.m_tokTKA_KAKE_RATE = m_clsToksk.myData.TKA_KAKE_RATE
            m_clsTokTnk.m_tokTKA_SYURUI = m_clsToksk.myData.TKA_SYURUI
            m_clsTokTnk.m_tokKNG_HSU_FL = m_clsToksk.myData.KNG_HSU_FL
            m_clsTokTnk.m_tokTKA_KAKE_RATE_RENT = m_clsToksk.myData.TKA_KAKE_RATE_RENT
            m_clsTokTnk.m_tokTKA_SYURUI_RENT = m_clsToksk.myData.TKA_SYURUI_RENT

        Catch ex As Exception
            Dim T As New System.Diagnostics.StackTrace(True)
            WK_ErrMsg = ex.Message & vbCrLf & vbCrLf & T.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & T.GetFrame(0).GetMethod.Name
        Finally
            If WK_ErrMsg <> "" Then
                MessageBox.Show(WK_ErrMsg, "得意先別商品単価登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub
#End Region

#Region "商品別の付帯情報をセット"
    '********************************************************************************
    '概　要：商品別の付帯情報をセット
    '引　数：商品コード
    '      ：行番号
    '戻り値：
    '備　考：
    '********************************************************************************
    Private Function SetHinInfo(ByVal PI_HinCd As String, ByVal PI_Row As Integer) As Integer

        ' Fills row PI_Row with product data for PI_HinCd. It queries a one-code range with AllHin
        ' set, so products without a customer price are found too. Returns 0 or -255.
        Dim WK_ErrMsg As String = ""
        Dim intRet As Integer

        SetHinInfo = -255

        Try

            m_clsTokTnk.m_Joken.Initialize()
            m_clsTokTnk.m_Joken.TokskCd = Me.m_tokskCd
            m_clsTokTnk.m_Joken.HinCd1 = PI_HinCd
            m_clsTokTnk.m_Joken.HinCd2 = PI_HinCd
            m_clsTokTnk.m_Joken.AllHin = True
            m_clsTokTnk.m_Joken.UseKakeRate = Me.m_useKakeRate
            m_clsTokTnk.m_Joken.Junjo = Me.cboSortOrder.SelectedIndex

            ' The query replaces the contents of m_tokskTnk, the same list the load filled.
            intRet = m_clsTokTnk.GetTokskTnk(Me.m_tokskTnk, WK_ErrMsg)
            If intRet <> 0 Then
                ' For a return of 15 the message becomes a product-not-found text. Other failures
                ' keep the message from GetTokskTnk.
                If intRet = 15 Then        '対象データ無し
                    WK_ErrMsg = "商品情報が取得できませんでした"
                End If
                Exit Function
            End If

            With Me.spdMeisai.ActiveSheet
                ' The branch tests the lookup editor's text, not PI_HinCd. An empty editor clears
                ' columns 3 to 7 and sets every price column to 0.
                If Me.txtItiranMstCd.Text.Trim <> "" Then
                    ' Every column is taken from the first returned row.
                    .Cells(PI_Row, enmCol.HinRm).Text = Trim(Me.m_tokskTnk(0).HIN_RM)
                    .Cells(PI_Row, enmCol.HinNm2).Text = Trim(Me.m_tokskTnk(0).HIN_NM2)
                    .Cells(PI_Row, enmCol.HinBnrNm).Text = Trim(Me.m_tokskTnk(0).HIN_BNR_NM1)
                    .Cells(PI_Row, enmCol.TaniNm).Text = Trim(Me.m_tokskTnk(0).TANI_NM)
                    .Cells(PI_Row, enmCol.KazeiUriRm).Text = Trim(Me.m_tokskTnk(0).KAZEI_URIRM)

                    .Cells(PI_Row, enmCol.HuriTnkNukiRent).Value = Me.m_tokskTnk(0).HURI_TNK_NUKI_RENT
                    .Cells(PI_Row, enmCol.HanbTnkNukiRent).Value = Me.m_tokskTnk(0).HANB_TNK_NUKI_RENT
                    .Cells(PI_Row, enmCol.UriTnkNukiRent).Value = Me.m_tokskTnk(0).URI_TNK_NUKI_RENT
                    .Cells(PI_Row, enmCol.HuriTnkKomiRent).Value = Me.m_tokskTnk(0).HURI_TNK_KOMI_RENT
                    .Cells(PI_Row, enmCol.HanbTnkKomiRent).Value = Me.m_tokskTnk(0).HANB_TNK_KOMI_RENT
                    .Cells(PI_Row, enmCol.UriTnkKomiRent).Value = Me.m_tokskTnk(0).URI_TNK_KOMI_RENT
                    .Cells(PI_Row, enmCol.HuriTnkNuki).Value = Me.m_tokskTnk(0).HURI_TNK_NUKI
                    .Cells(PI_Row, enmCol.HanbTnkNuki).Value = Me.m_tokskTnk(0).HANB_TNK_NUKI
                    .Cells(PI_Row, enmCol.UriTnkNuki).Value = Me.m_tokskTnk(0).URI_TNK_NUKI
                    .Cells(PI_Row, enmCol.HuriTnkKomi).Value = Me.m_tokskTnk(0).HURI_TNK_KOMI
                    .Cells(PI_Row, enmCol.HanbTnkKomi).Value = Me.m_tokskTnk(0).HANB_TNK_KOMI
                    .Cells(PI_Row, enmCol.UriTnkKomi).Value = Me.m_tokskTnk(0).URI_TNK_KOMI
                    .Cells(PI_Row, enmCol.KazeiUriCd).Text = Trim(Me.m_tokskTnk(0).KAZEI_URICD)

                Else
                    .Cells(PI_Row, enmCol.HinRm, PI_Row, enmCol.KazeiUriRm).Text = ""
                    .Cells(PI_Row, enmCol.HuriTnkNukiRent, PI_Row, enmCol.UriTnkKomiRent).Value = 0
                    .Cells(PI_Row, enmCol.HuriTnkNuki, PI_Row, enmCol.UriTnkKomi).Value = 0
                End If

            End With

            SetHinInfo = 0

        Catch ex As Exception
            Dim T As New System.Diagnostics.StackTrace(True)
            WK_ErrMsg = ex.Message & vbCrLf & vbCrLf & T.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & T.GetFrame(0).GetMethod.Name
        Finally
            If WK_ErrMsg <> "" Then
                MessageBox.Show(WK_ErrMsg, "得意先別商品単価登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Function
#End Region

End Class
