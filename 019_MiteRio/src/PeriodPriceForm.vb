' Maintains the period-based rates or prices of one product, or of the set stored without a
' product code, in a grid. The user picks a code in txtHinCd, and SubModeKakutei starts
' bgWorkerHyoji to read the rows into m_kikanTnk. Its completion handler copies those rows into
' the sheet and switches to Kakutei mode. F5 checks the rows with FncErrCheck_Kousin and starts
' bgWorkerKousin, which deletes the product's rows and inserts the sheet's rows in one
' transaction; F9 starts the same worker with btnF9 as argument to delete them all. Except for the
' delete checkbox, values are typed into one of three hidden input controls that ShowEditor places
' over the active cell and HideEditor copies back, so m_curRow, m_curCol and m_curEditor must stay
' in step with the sheet's active cell. Each worker start disables the form, and the matching
' completion handler enables it again.
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.Model
Imports GrapeCity.Win.Editors.Fields


Public Class PeriodPriceForm

    '=========================================================
    '商品別期間単価登録
    '=========================================================
    '
    'System.ComponentModel.BackgroundWorkerは以下4つで構成
    '  １．メソッド   DoWork
    '  ２．メソッド   ProgressChanged
    '  ３．メソッド   RunWorkerCompleted
    '  ４．パラメータ System.ComponentModel.BackgroundWorker
    '
    '
    '=========================================================
    Private Const C_STYLENAME_DELCHK As String = "styDelChk"
    ''' <summary>
    ''' Named styles are registered once by SetSpdDefine and then assigned to cells by SpdAddRow and
    ''' by bgWorkerHyoji_RunWorkerCompleted, so a name assigned to a cell must be one registered
    ''' there.
    ''' </summary>
    Private Const C_STYLENAME_TEXT As String = "styText"
    Private Const C_STYLENAME_NUM As String = "styNum"
    Private Const C_STYLENAME_RITU As String = "styRitu"
    Private Const C_STYLENAME_TANKA As String = "styTnk"

    ''' <summary>
    ''' Screen modes set by SubChangeMode. Init shows only the product selection, Kakutei locks the
    ''' code and opens the detail function buttons, and InitErr disables every function button after
    ''' a failed load.
    ''' </summary>
    Private Enum MyMode
        InitErr
        Init
        Kakutei
        Changed
    End Enum

    Private Enum enmSortOrder
        HinCd
        Kana
        Trk
        BnrHinCd
    End Enum

    ''' <summary>
    ''' Column order of the sheet; the member values are used directly as column indexes.
    ''' SetSpdDefine's ColumnCount of 10 equals the number of members, and Cnter, the last one, is
    ''' the hidden column that carries each row's stored counter.
    ''' </summary>
    Public Enum enmCol
        DelBtn
        ToMon
        AddTextMon
        ToDay
        AddTextDay
        KikanNm
        Kakerit
        TnkNuki
        TnkKomi
        Cnter
    End Enum

    ''' <summary>
    ''' Filled by bgWorkerHyoji_DoWork and copied into the sheet by
    ''' bgWorkerHyoji_RunWorkerCompleted; saving reads only the sheet, never this list.
    ''' </summary>
    Private m_kikanTnk As New List(Of CLS_M61_KikanTnk.gtypKikanTnk)
    Private m_curRow As Integer                 'スプレッド現在の行
    Private m_curCol As Integer                 'スプレッド現在の列
    Private m_curEditor As Control              'スプレッド上に表示されているエディタ
    Private m_SpdMouseDownFlg As Boolean = False    'スプレッドをマウスで操作した場合フラグオン
    Private m_mode As MyMode                        '現在のモード
    ''' <summary>
    ''' Product record filled by txtHinCd_Validated; CellUpdateFromEditor passes its KNG_HSU_FL as
    ''' the rounding mode when it derives the tax-included price.
    ''' </summary>
    Private m_hinInfo As CLS_M52_Hin.gtypHin = Nothing
    ''' <summary>
    ''' Tax rate in whole percent for the chosen product, taken for today's date. It is reset to 0
    ''' whenever the code is validated, and it stays 0 without a product code, which switches off
    ''' the automatic tax-included price.
    ''' </summary>
    Private m_zeirit As Integer
    ''' <summary>
    ''' Cached active sheet of spdMeisai, set in SetSpdDefine; every cell read and write in this
    ''' form goes through it.
    ''' </summary>
    Private m_sht As SheetView

    ''' <summary>
    ''' Builds the form: lays out the panels, defines the grid, creates the data-access objects on
    ''' the shared FK01.gcnnMain connection and hides the overlay editors. Any exception is shown,
    ''' and DialogResult becomes Abort.
    ''' </summary>
    Public Sub New()
        InitializeComponent()

        Dim strWk_ErrMSg As String = ""
        Try
            Me.Text = lblFrmTitle.Text

            m_curEditor = Nothing
            ' Sending the docked panels to the back changes their docking order, so they are laid
            ' out before the controls set to DockStyle.Fill below, and the fill controls take only
            ' the space that is left.
            pnl1.SendToBack()
            pnlFoot.SendToBack()
            pnlTitle.SendToBack()
            lblSetumei.Dock = DockStyle.Fill
            spdMeisai.Dock = DockStyle.Fill

            ' When the grid definition fails, its message has already been shown, and the
            ' constructor returns before the three data-access objects are created.
            If Me.SetSpdDefine() <> 0 Then
                Exit Sub
            End If

            m_clsKikanTnk = New CLS_M61_KikanTnk(FK01.gcnnMain)
            m_clsHin = New CLS_M52_Hin(FK01.gcnnMain)
            m_clsKazei = New CLS_M01_Kazei(FK01.gcnnMain)


            ' The three input controls that ShowEditor positions over grid cells stay hidden until
            ' a cell needs one.
            Me.txtItiranStr.Visible = False
            Me.txtItiranNum.Visible = False
            Me.txtItiranTnk.Visible = False

            txtHinCd.Text = ""
            txtHinCd.CdCheck()

            txtHinCd.ReadOnly = False

        Catch ex As Exception
            ' The error text is the exception message followed by the type and name of the method
            ' taken from a new stack trace's first frame; every handler in this form builds its
            ' message the same way.
            strWk_ErrMSg = ex.Message & vbCrLf & vbCrLf & New StackTrace().GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & New StackTrace().GetFrame(0).GetMethod.Name
        Finally
            If (strWk_ErrMSg <> "") Then
                MessageBox.Show(strWk_ErrMSg, "商品別期間単価登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' Abort tells the code that shows this form that construction failed.
                Me.DialogResult = Windows.Forms.DialogResult.Abort
            End If
        End Try
    End Sub

    Private Sub FRM_M61_001_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim strWk_ErrMSg As String = ""
        Dim strWk_Trim As String = ""

        Try
            ' A negative return from FK01_UpdateActivePG ends loading before the shortcuts, the
            ' window restore and the initial mode are applied.
            If 0 > FK01.FK01_UpdateActivePG(FK01.gstrPgID, Me.Handle, strWk_ErrMSg) Then Exit Sub

            ' Registers the function-key shortcuts on GcShortcut1 for the form; the named controls
            ' are the three overlay editors and the code box.
            CtlDef.SetShortcuts(Me, Me.GcShortcut1, New String() {"txtItiranNum", "txtItiranTnk", "txtItiranStr", "txtHinCd"}, True)

            'INIファイルから前回の状態を復元する
            If 0 = Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "WindowState", strWk_Trim) And strWk_Trim <> "" Then
                If strWk_Trim = CStr(FormWindowState.Maximized) Then
                    Me.WindowState = FormWindowState.Maximized
                Else
                    If strWk_Trim = CStr(FormWindowState.Minimized) Then
                        '最小化
                    Else
                        If 0 = Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenWidth", strWk_Trim) And strWk_Trim <> "" Then
                            ' CInt throws on text that is not a number; the Catch below only shows
                            ' the message, and the values already applied stay in effect.
                            Me.Width = CInt(strWk_Trim)
                        End If
                        If 0 = Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenHeight", strWk_Trim) And strWk_Trim <> "" Then
                            Me.Height = CInt(strWk_Trim)
                        End If
                        If 0 = Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenTop", strWk_Trim) And strWk_Trim <> "" Then
                            Me.Top = CInt(strWk_Trim)
                        End If
                        If 0 = Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenLeft", strWk_Trim) And strWk_Trim <> "" Then
                            Me.Left = CInt(strWk_Trim)
                        End If
                    End If
                End If
            End If

            ' Starts in Init mode with only the product selection visible and focus in the code
            ' box.
            SubChangeMode(MyMode.Init)

        Catch ex As Exception
            strWk_ErrMSg = ex.Message & vbCrLf & vbCrLf & New StackTrace().GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & New StackTrace().GetFrame(0).GetMethod.Name
        Finally
            If (strWk_ErrMSg <> "") Then
                MessageBox.Show(strWk_ErrMSg, "商品別期間単価登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' フォームクロース時に終了してよいかの判定　並びに　ウインドウ位置の保存
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub FRM_M61_001_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' The confirmation is asked only while btnF5 is enabled. Answering No cancels the close
        ' and puts the editor back on the current cell, or on row 0 column 1 when m_curRow is
        ' negative.
        If btnF5.Enabled Then
            If MessageBox.Show("終了してよろしいですか？", "商品別期間単価登録", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No Then
                e.Cancel = True
                If m_curRow < 0 Then
                    ShowEditor(0, 1)
                Else
                    ShowEditor(m_curRow, CType(m_curCol, Integer))
                End If
                Exit Sub
            End If
        End If
        ' Once the close is accepted, an operation log entry is written and the state, size and
        ' position go to the INI file, whose return values are ignored. Size and position are
        ' written even when maximized, and Load ignores them in that case.
        FK01.FK01_WriteOpeLog("終了", "")
        'ウインドウ位置の保存
        If 0 = Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "WindowState", CStr(CType(Me.WindowState, Integer))) Then
            '何もしなくてＯＫ
        End If
        If 0 = Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenWidth", CStr(Me.Width)) Then
            '何もしなくてＯＫ
        End If
        If 0 = Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenHeight", CStr(Me.Height)) Then
            '何もしなくてＯＫ
        End If
        If 0 = Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenTop", CStr(Me.Top)) Then
            '何もしなくてＯＫ
        End If
        If 0 = Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenLeft", CStr(Me.Left)) Then
            '何もしなくてＯＫ
        End If
    End Sub

    ''' <summary>
    ''' Configures spdMeisai once: no sheet tabs, single-cell selection, R1C1 references, normal
    ''' edit mode, five named styles and ten columns with the counter hidden. Returns 0 on success
    ''' and -255 when a style cannot be added or an exception occurs, in both cases after showing
    ''' the message.
    ''' </summary>
    Private Function SetSpdDefine() As Integer

        Dim strWk_ErrMSg As String = ""
        Dim i_Ret As Integer = -255

        Try
            'スプレッドの初期設定
            Me.m_sht = Me.spdMeisai.ActiveSheet
            With Me.spdMeisai
                'シートタブ無し
                .TabStripPolicy = FarPoint.Win.Spread.TabStripPolicy.Never
                'フォーカスインジケータの表示
                SpdComm.SetFocusIndicator(Me.spdMeisai)
                '入力マップの日本語対応（マウスのダブルクリックでスタート）
                SpdComm.ChangeInputmap(Me.spdMeisai)
                'クリップボードコピーの範囲指定方法　セル選択モードにした場合、以下設定は無効とする
                .SelectionBlockOptions = SelectionBlockOptions.None

                '範囲指定をRnCn形式に設定
                m_sht.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1

                With .ActiveSheet.Models.Selection
                    'スプレッド選択モードを範囲1に設定(クリックで選択し選択中にタブで移動)
                    .SelectionPolicy = FarPoint.Win.Spread.Model.SelectionPolicy.Single
                    'スプレッド選択単位をセルモードに設定
                    .SelectionUnit = FarPoint.Win.Spread.Model.SelectionUnit.Cell
                End With
                'スプレッドシートモードの設定　編集モード
                m_sht.OperationMode = OperationMode.Normal

                'スタイル定義
                If SpdComm.AddNamedStyle_CheckBox(Me.spdMeisai, C_STYLENAME_DELCHK, strWk_ErrMSg, False, FarPoint.Win.Spread.CellHorizontalAlignment.Center, FarPoint.Win.Spread.CellVerticalAlignment.Center) <> 0 Then Exit Try
                If SpdComm.AddNamedStyle_Text(Me.spdMeisai, C_STYLENAME_TEXT, strWk_ErrMSg, 255, True, FarPoint.Win.Spread.CellHorizontalAlignment.Left, FarPoint.Win.Spread.CellVerticalAlignment.Center) <> 0 Then Exit Try
                ' Whole numbers from 0 to 999 for the month and day columns; the rate style below
                ' has two decimals with the same range, and the price style allows up to 999999999
                ' with FK01.gKetaTANKA_SYOSU_DISP decimals. These limits match those set on the
                ' overlay editors in SetEditor.
                If SpdComm.AddNamedStyle_Currency(Me.spdMeisai, C_STYLENAME_NUM, 0, 0, 999, False, strWk_ErrMSg, True, True, True, FarPoint.Win.Spread.CellHorizontalAlignment.Right, FarPoint.Win.Spread.CellVerticalAlignment.Center, FarPoint.Win.Spread.CellType.LeadingZero.Yes) <> 0 Then Exit Try
                If SpdComm.AddNamedStyle_Currency(Me.spdMeisai, C_STYLENAME_RITU, 2, 0, 999, False, strWk_ErrMSg, True, True, True, FarPoint.Win.Spread.CellHorizontalAlignment.Right, FarPoint.Win.Spread.CellVerticalAlignment.Center, FarPoint.Win.Spread.CellType.LeadingZero.Yes) <> 0 Then Exit Try
                If SpdComm.AddNamedStyle_Currency(Me.spdMeisai, C_STYLENAME_TANKA, FK01.gKetaTANKA_SYOSU_DISP, 0, 999999999, True, strWk_ErrMSg, True, True, True, FarPoint.Win.Spread.CellHorizontalAlignment.Right, FarPoint.Win.Spread.CellVerticalAlignment.Center, FarPoint.Win.Spread.CellType.LeadingZero.Yes) <> 0 Then Exit Try

                ' One column per enmCol member. A row count of 0 leaves the sheet empty until rows
                ' are loaded or added.
                m_sht.ColumnCount = 10

                m_sht.RowCount = 0

                'まったく使用しない列を非表示にする
                m_sht.Columns(enmCol.Cnter).Visible = False
            End With

            i_Ret = 0
        Catch ex As Exception
            strWk_ErrMSg = ex.Message & vbCrLf & vbCrLf & New StackTrace().GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & New StackTrace().GetFrame(0).GetMethod.Name
        Finally
            If (strWk_ErrMSg <> "") Then
                MessageBox.Show(strWk_ErrMSg, "商品別期間単価登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
        Return i_Ret
    End Function

    ''' <summary>
    ''' スプレッドの各列ロック設定を行う
    ''' </summary>
    ''' <param name="PI_FirstRow"></param>
    ''' <param name="PI_LastRow"></param>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function SetSpdCellLock(ByVal PI_FirstRow As Integer, ByVal PI_LastRow As Integer, ByRef PO_ErrMsg As String) As Integer
        Dim i_Ret As Integer = -255

        Try
            PO_ErrMsg = ""

            'スプレッドの設定業務区分によってコントロールの活性・非活性を設定
            SpdComm.SetCellState(Me.m_sht, PI_FirstRow, enmCol.DelBtn, PI_LastRow, enmCol.DelBtn, SpdComm.genmCellState.Editable_Skip)
            m_sht.Cells(PI_FirstRow, enmCol.DelBtn, PI_LastRow, enmCol.DelBtn).Locked = False

            ' The whole range from ToMon to the last column is made editable first, and the next
            ' two calls narrow it by making the suffix-text columns read-only; in the reverse
            ' order the wide call would undo them.
            SpdComm.SetCellState(Me.m_sht, PI_FirstRow, enmCol.ToMon, PI_LastRow, CInt(m_sht.ColumnCount - 1), SpdComm.genmCellState.Editable_NoSkip)   'ＴＯ月,ＴＯ日,から月まで,から日まで
            SpdComm.SetCellState(Me.m_sht, PI_FirstRow, enmCol.AddTextMon, PI_LastRow, enmCol.AddTextMon, SpdComm.genmCellState.UnEditable_Skip)   'か月
            SpdComm.SetCellState(Me.m_sht, PI_FirstRow, enmCol.AddTextDay, PI_LastRow, enmCol.AddTextDay, SpdComm.genmCellState.UnEditable_Skip)   '日まで

            For i As Integer = PI_FirstRow To PI_LastRow

                ' A row whose month and day are both 999 also loses its checkbox and period cells.
                ' For example, a 999/999 row keeps only the name and the rate or price editable,
                ' while a row of 999 months and 5 days is handled like any other.
                If CInt(m_sht.Cells(i, enmCol.ToMon).Value) = 999 And CInt(m_sht.Cells(i, enmCol.ToDay).Value) = 999 Then
                    m_sht.Cells(i, enmCol.DelBtn).Locked = True
                    SpdComm.SetCellState(Me.m_sht, i, enmCol.DelBtn, SpdComm.genmCellState.UnEditable_Skip) '削除
                    SpdComm.SetCellState(Me.m_sht, i, enmCol.ToMon, SpdComm.genmCellState.UnEditable_Skip) 'ＴＯ月
                    SpdComm.SetCellState(Me.m_sht, i, enmCol.ToDay, SpdComm.genmCellState.UnEditable_Skip) 'ＴＯ日
                End If

            Next

            i_Ret = 0
        Catch ex As Exception
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & New StackTrace().GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & New StackTrace().GetFrame(0).GetMethod.Name
        End Try
        Return i_Ret
    End Function

    ''' <summary>
    ''' Switches the visible groups, the code box, the confirm button and the function-button states
    ''' for the given mode, and records the mode in m_mode. An unknown mode is reported in a message
    ''' box.
    ''' </summary>
    Private Sub SubChangeMode(ByVal PI_Mode As MyMode)
        Dim strWk_ErrMSg As String = ""

        Try
            Select Case PI_Mode
                Case MyMode.Init
                    Me.grpHead.Visible = True
                    Me.grpMeisai.Visible = False
                    txtHinCd.ReadOnly = False
                    btnKakutei.Enabled = True
                    ' In Init only F10 stays usable, and the detail group stays hidden until a
                    ' load completes.
                    Call SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F5, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F6, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F7, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F8, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F9, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F10, FRM_COM01_001.SyoriBtnState.CanUse)
                    Call SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F11, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    Me.ActiveControl = txtHinCd

                Case MyMode.InitErr
                    ' InitErr hides pnl1 and puts every function button out of use; it does not
                    ' move focus.
                    Me.pnl1.Visible = False
                    'ファンクションボタン設定
                    Call SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F5, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F6, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F7, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F8, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F9, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F10, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F11, FRM_COM01_001.SyoriBtnState.OutOfUse)

                Case MyMode.Kakutei
                    txtHinCd.ReadOnly = True
                    btnKakutei.Enabled = False
                    ' F9 is set usable here and decided again below from the code text, so it
                    ' stays out of use while the code box is empty.
                    Call SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F5, FRM_COM01_001.SyoriBtnState.CanUse)
                    Call SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F9, FRM_COM01_001.SyoriBtnState.CanUse)
                    Call SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F6, FRM_COM01_001.SyoriBtnState.CanUse)
                    Call SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F7, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F8, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F10, FRM_COM01_001.SyoriBtnState.CanUse)
                    Call SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F11, FRM_COM01_001.SyoriBtnState.CanUse)

                    If txtHinCd.Text.Trim = "" Then
                        Call SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F9, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    Else
                        Call SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F9, FRM_COM01_001.SyoriBtnState.CanUse)
                    End If

                    ' Focus goes to the grid only when more than one row is shown; with a single
                    ' row it goes to the rate radio button.
                    If Me.m_sht.RowCount > 1 Then
                        Me.ActiveControl = spdMeisai
                    Else
                        Me.ActiveControl = radKikanFl_Rit
                    End If

                Case Else
                    strWk_ErrMSg = "入力パラメータが不正です。" & vbCrLf & "PI_Mode = " & CStr(CInt(PI_Mode)) & "  SubChangeModeプロシージャ"
            End Select

            ' The mode is recorded after the Select, including when the Else branch has reported
            ' an invalid parameter.
            m_mode = PI_Mode
        Catch ex As Exception
            strWk_ErrMSg = ex.Message & vbCrLf & vbCrLf & New StackTrace().GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & New StackTrace().GetFrame(0).GetMethod.Name
        Finally
            If (strWk_ErrMSg <> "") Then
                MessageBox.Show(strWk_ErrMSg, "商品別期間単価登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

#Region "スプレッドイベント"
    ''' <summary>
    ''' スプレッドのボタンセルをクリックした時に発生
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub spdMeisai_ButtonClicked(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.EditorNotifyEventArgs) Handles spdMeisai.ButtonClicked
        SetLineBackColor(e.Row)
    End Sub

    ''' <summary>
    ''' Column widths and row heights move the cell under the editor, so the overlay is fitted
    ''' again.
    ''' </summary>
    Private Sub spdMeisai_ColumnWidthChanged(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.ColumnWidthChangedEventArgs) Handles spdMeisai.ColumnWidthChanged
        ResizeEditor()
    End Sub

    Private Sub spdMeisai_RowHeightChanged(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.RowHeightChangedEventArgs) Handles spdMeisai.RowHeightChanged
        ResizeEditor()
    End Sub

    ''' <summary>
    ''' When focus arrives by keyboard, the editor is shown for the active cell or the existing
    ''' editor gets focus again. When it arrives by mouse, this is skipped because EnterCell shows
    ''' the editor, and the flag is then cleared for the next entry.
    ''' </summary>
    Private Sub spdMeisai_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles spdMeisai.Enter
        If m_SpdMouseDownFlg = False Then
            If m_curEditor Is Nothing Then
                ShowEditor(m_sht.ActiveRowIndex, m_sht.ActiveColumnIndex)
            Else
                If m_curEditor.Visible AndAlso m_curEditor.Enabled Then
                    Me.ActiveControl = m_curEditor
                End If
            End If
        End If

        m_SpdMouseDownFlg = False
        ShowSetumei(m_curRow, m_curCol)
    End Sub

    ''' <summary>
    ''' Each cell change shows the editor chosen for the new cell; the old one was already removed
    ''' by LeaveCell.
    ''' </summary>
    Private Sub spdMeisai_EnterCell(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.EnterCellEventArgs) Handles spdMeisai.EnterCell
        m_SpdMouseDownFlg = False
        ShowEditor(e.Row, e.Column)

    End Sub

    Private Sub spdMeisai_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles spdMeisai.KeyDown
        FncItiranKeyDown(sender, e)
    End Sub

    ''' <summary>
    ''' LeaveCell fires before the active cell moves, so HideEditor copies the typed value into the
    ''' cell being left.
    ''' </summary>
    Private Sub spdMeisai_LeaveCell(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.LeaveCellEventArgs) Handles spdMeisai.LeaveCell
        m_SpdMouseDownFlg = False
        HideEditor()
    End Sub

    ''' <summary>
    ''' Frozen columns do not scroll, so an editor on one keeps its position; otherwise it follows
    ''' the cell.
    ''' </summary>
    Private Sub spdMeisai_LeftChange(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.LeftChangeEventArgs) Handles spdMeisai.LeftChange
        If m_curEditor Is Nothing Then Exit Sub
        If Me.m_curCol < m_sht.FrozenColumnCount Then Exit Sub
        ResizeEditor()
    End Sub

    ''' <summary>
    ''' Marks that the next Enter comes from a mouse press, so spdMeisai_Enter leaves the editor to
    ''' EnterCell.
    ''' </summary>
    Private Sub spdMeisai_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles spdMeisai.MouseDown
        m_SpdMouseDownFlg = True
    End Sub

    ''' <summary>
    ''' Frozen rows do not scroll, so only editors on scrolling rows are moved.
    ''' </summary>
    Private Sub spdMeisai_TopChange(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.TopChangeEventArgs) Handles spdMeisai.TopChange
        If m_curEditor Is Nothing Then Exit Sub
        If Me.m_curRow < m_sht.FrozenRowCount Then Exit Sub
        ResizeEditor()
    End Sub
    ''' <summary>
    ''' スプレッドの指定セルに対応したコントロールを表示する
    ''' </summary>
    ''' <param name="PI_Row"></param>
    ''' <param name="PI_Col"></param>
    ''' <remarks></remarks>
    Private Sub ShowEditor(ByVal PI_Row As Integer, ByVal PI_Col As Integer)
        Dim strWk_ErrMSg As String = ""
        Try
            ' An out-of-range row or column returns early, and the Finally still moves focus to
            ' m_curEditor or the grid.
            If PI_Row < 0 Or Me.m_sht.RowCount <= PI_Row Then Exit Sub
            If PI_Col < 0 Or Me.m_sht.ColumnCount <= PI_Col Then Exit Sub

            ' The current cell and the help text are updated only when the cell actually changes.
            If (Me.m_curCol <> PI_Col) Or (Me.m_curRow <> PI_Row) Then
                Me.m_curCol = PI_Col
                Me.m_curRow = PI_Row
                ShowSetumei(PI_Row, PI_Col)
            End If

            ' Cleared before SetEditor chooses, so a cell without an editor leaves Nothing and the
            ' method stops below.
            m_curEditor = Nothing

            m_sht.SetActiveCell(PI_Row, PI_Col)      'アクティブセルを指定位置に設定する
            spdMeisai.ShowActiveCell(VerticalPosition.Nearest, HorizontalPosition.Nearest)

            SetEditor()         '導入パラメータ無し

            If m_curEditor Is Nothing Then
                Exit Sub        'コントロール表示できない場合　終了
            End If

            ' Combo boxes receive nothing here; number editors receive the cell's Value as
            ' Decimal, with an empty cell giving 0, and other editors receive the displayed text.
            If TypeOf (m_curEditor) Is GrapeCity.Win.Editors.GcComboBox Then
            ElseIf TypeOf (m_curEditor) Is GrapeCity.Win.Editors.GcNumber Then
                CType(m_curEditor, GrapeCity.Win.Editors.GcNumber).Value = CDec(m_sht.Cells(PI_Row, PI_Col).Value)
            Else
                m_curEditor.Text = m_sht.Cells(PI_Row, PI_Col).Text
            End If

            Dim RectWk As Rectangle
            With spdMeisai
                RectWk = SpdComm.GetCellRectangle(spdMeisai, m_sht, PI_Row, PI_Col)
            End With

            ' The editor sits 4 pixels inside the cell's top-left corner and is 4 pixels narrower
            ' and shorter; ResizeEditor uses a 2 pixel offset with the same size reduction.
            m_curEditor.Top = RectWk.Top + 4
            m_curEditor.Left = RectWk.Left + 4
            m_curEditor.Width = RectWk.Width - 4
            m_curEditor.Height = RectWk.Height - 4

            m_curEditor.BringToFront()
            m_curEditor.Show()
            Me.ActiveControl = m_curEditor
        Catch ex As Exception
            strWk_ErrMSg = ex.Message & vbCrLf & vbCrLf & New StackTrace().GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & New StackTrace().GetFrame(0).GetMethod.Name
        Finally
            If (strWk_ErrMSg <> "") Then
                MessageBox.Show(strWk_ErrMSg, "商品別期間単価登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            ' Runs even after an error or an early exit, so focus always ends on either the editor
            ' or the grid.
            If Not m_curEditor Is Nothing Then
                Me.ActiveControl = m_curEditor
            Else
                Me.ActiveControl = spdMeisai
            End If
        End Try
    End Sub

    ''' <summary>
    ''' スプレッドの列幅が変更された時にサイズ調整
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ResizeEditor()
        Dim RectWk As Rectangle

        With Me.spdMeisai
            RectWk = SpdComm.GetCellRectangle(Me.spdMeisai, Me.m_sht, Me.m_curRow, Me.m_curCol)
        End With

        ' A left or top of 0 or less is taken as a cell outside the visible area, and HideEditor
        ' then writes the value back and removes the editor.
        If RectWk.Left <= 0 Or RectWk.Top <= 0 Then
            HideEditor()        '編集できない場合あるいは表示可能範囲外のセルの場合
            Exit Sub
        End If

        ' No editor yet: ShowEditor builds and positions one from scratch.
        If m_curEditor Is Nothing Then
            ShowEditor(m_curRow, m_curCol)
            Exit Sub
        End If

        m_curEditor.Top = RectWk.Top + 2
        m_curEditor.Left = RectWk.Left + 2
        m_curEditor.Width = RectWk.Width - 4
        m_curEditor.Height = RectWk.Height - 4
    End Sub

    ''' <summary>
    ''' スプレッドの指定セルに対応するコントロール初期設定
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SetEditor()
        ' Cells made read-only by SetSpdCellLock, such as the period cells of the 999/999 row or
        ' the cells of a row marked for deletion, get no editor.
        If SpdComm.GetCellState_Editable(Me.m_sht, Me.m_curRow, Me.m_curCol) = False Then
            Me.m_curEditor = Nothing
            Exit Sub        '編集できない場合あるいは表示可能範囲外のセルの場合
        End If

        Select Case Me.m_curCol
            ' Months and days are whole numbers from 0 to 999, entered with up to 3 digits and no
            ' decimals.
            Case enmCol.ToMon,
                enmCol.ToDay
                With Me.txtItiranNum
                    .orgMaxValue = CDec(999)
                    .orgMinValue = CDec(0)
                    .SetDisplayFields(0, ",")       '整数スタイル
                    .SetInputFields(3, 0, "")       '小数点桁数指定
                End With
                m_curEditor = Me.txtItiranNum

            ' The rate shares the number editor but allows 2 decimals, so the limits set for
            ' months and days are replaced here.
            Case enmCol.Kakerit
                With Me.txtItiranNum
                    .orgMaxValue = CDec(999)
                    .orgMinValue = CDec(0)
                    .SetDisplayFields(2, ",")       '小数スタイル
                    .SetInputFields(3, 2, "")       '小数点桁数指定
                End With
                m_curEditor = Me.txtItiranNum

            ' Period names are limited to 8 characters, and input starts in hiragana mode.
            Case enmCol.KikanNm
                With Me.txtItiranStr
                    .ImeMode = Windows.Forms.ImeMode.Hiragana
                    .MaxLength = 8
                End With
                m_curEditor = Me.txtItiranStr

            ' Both price columns use txtItiranTnk, so the tax-included price can be typed directly
            ' as well as derived from the tax-excluded one.
            Case enmCol.TnkNuki,
                enmCol.TnkKomi
                With Me.txtItiranTnk
                    .orgMaxValue = CDec(999999999)
                    .orgMinValue = CDec(0)
                    .SetDisplayFields(FK01.gKetaTANKA_SYOSU_DISP, ",")       '小数スタイル
                    .SetInputFields(9, FK01.gKetaTANKA_SYOSU_DISP, "")       '小数点桁数指定
                End With
                m_curEditor = Me.txtItiranTnk

            ' The delete checkbox, the two suffix-text columns and Cnter have no overlay; the grid
            ' handles the checkbox itself.
            Case Else
                m_curEditor = Nothing
        End Select

    End Sub

    ''' <summary>
    ''' スプレッド上に表示されているエディットとを非表示にする
    ''' </summary>
    ''' <param name="PI_SpdFocus">呼び出し元でスプレッドにフォーカスを戻してあるかどうか</param>
    ''' <remarks></remarks>
    Private Sub HideEditor(Optional ByVal PI_SpdFocus As Boolean = True)
        Dim strWk_ErrMSg As String = ""
        Try
            If m_curEditor Is Nothing Then Exit Sub

            ' The value is written before hiding, so any code that moves rows, changes mode or
            ' saves must call HideEditor first, or the last typed value would be lost.
            CellUpdateFromEditor()

            Me.ActiveControl = spdMeisai
            m_curEditor.Hide()

            If PI_SpdFocus Then Me.ActiveControl = spdMeisai

            m_curEditor = Nothing
        Catch ex As Exception
            strWk_ErrMSg = ex.Message & vbCrLf & vbCrLf & New StackTrace().GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & New StackTrace().GetFrame(0).GetMethod.Name
        Finally
            If (strWk_ErrMSg <> "") Then
                MessageBox.Show(strWk_ErrMSg, "商品別期間単価登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub


    ''' <summary>
    ''' エディットの値をスプレッドへ設定する
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub CellUpdateFromEditor()
        Dim strWk_ErrMSg As String = ""
        Dim blnWk_DataChanged As Boolean = False

        Try
            If m_curEditor Is Nothing Then Exit Sub

            'フォーカスを取得
            Me.ActiveControl = txtDummy
            Me.ActiveControl = m_curEditor

            If TypeOf m_curEditor Is GrapeCity.Win.Editors.GcNumber Then
                ' For numbers, thousands separators are removed from the cell text before
                ' comparing. For example, a cell showing "1,200" and an editor holding 1200
                ' compare equal and nothing is written.
                If (Replace(Trim(m_sht.Cells(m_curRow, m_curCol).Text), ",", "") <> Trim(m_curEditor.Text)) Then
                    blnWk_DataChanged = True
                    m_sht.Cells(m_curRow, m_curCol).Value = DirectCast(m_curEditor, GrapeCity.Win.Editors.GcNumber).Value
                End If
            Else
                ' Text is stored trimmed, so a name of only spaces becomes empty and
                ' FncErrCheck_Kousin rejects it.
                If (Trim(m_sht.Cells(m_curRow, m_curCol).Text) <> Trim(m_curEditor.Text)) Then
                    blnWk_DataChanged = True
                    m_sht.Cells(m_curRow, m_curCol).Text = Trim(m_curEditor.Text)
                End If
            End If

            If blnWk_DataChanged Then
                Select Case m_curCol
                    Case enmCol.TnkNuki
                        If m_zeirit = 0 Then Exit Sub
                        ' For example, TnkNuki 1000 with m_zeirit 10 gives 1000 × 110 / 100 =
                        ' 1100, rounded to FK01.gKetaTANKA_SYOSU_DISP decimals by the product's
                        ' rounding flag. With m_zeirit 0 the Exit Sub leaves TnkKomi as it was.
                        ' Editing TnkKomi never changes TnkNuki.
                        Dim Wk_Kaku_Tanka_Komi As Decimal = CDec(FK01.FK01_RoundDecimal(CDec(m_sht.Cells(m_curRow, enmCol.TnkNuki).Value) * (100 + m_zeirit) / 100, FK01.gKetaTANKA_SYOSU_DISP, m_hinInfo.KNG_HSU_FL))
                        m_sht.Cells(m_curRow, enmCol.TnkKomi).Value = Wk_Kaku_Tanka_Komi
                End Select
            End If

        Catch ex As Exception
            strWk_ErrMSg = ex.Message & vbCrLf & vbCrLf & New StackTrace().GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & New StackTrace().GetFrame(0).GetMethod.Name
        Finally
            If (strWk_ErrMSg <> "") Then
                MessageBox.Show(strWk_ErrMSg, "商品別期間単価登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Applies the delete mark of one row to its look and locks. A checked row has every column
    ''' from ToMon onward locked and painted with spdDeathRowBackColor; an unchecked row gets the
    ''' normal states from SetSpdCellLock again.
    ''' </summary>
    Private Sub SetLineBackColor(PI_Row As Integer)

        Dim strWk_ErrMSg As String = ""

        Try
            If CBool(m_sht.Cells(PI_Row, enmCol.DelBtn).Value) Then
                With spdMeisai
                    Dim SV_Wk As SheetView = .ActiveSheet
                    SpdComm.SetCellState(SV_Wk, PI_Row, enmCol.ToMon, PI_Row, CInt(m_sht.ColumnCount - 1), SpdComm.genmCellState.UnEditable_Skip)  '全項目ロック
                    .ActiveSheet = SV_Wk
                End With
                m_sht.Cells(PI_Row, enmCol.ToMon, PI_Row, CInt(m_sht.ColumnCount - 1)).BackColor = SpdComm.spdDeathRowBackColor

            Else
                SetSpdCellLock(PI_Row, PI_Row, strWk_ErrMSg)
            End If

        Catch ex As Exception
            strWk_ErrMSg = ex.Message & vbCrLf & vbCrLf & New StackTrace().GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & New StackTrace().GetFrame(0).GetMethod.Name
        Finally
            If (strWk_ErrMSg <> "") Then
                MessageBox.Show(strWk_ErrMSg, "商品別期間単価登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' データ行追加
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function SpdAddRow(ByVal PI_IsJogen As Boolean) As Integer
        Dim strWk_ErrMSg As String = ""
        Dim intWk_Ret As Integer = -255

        Try
            m_sht.AddRows(m_sht.RowCount, 1)

            Dim intWk_LastRow As Integer = m_sht.RowCount - 1

            m_sht.Cells(intWk_LastRow, enmCol.DelBtn).StyleName = C_STYLENAME_DELCHK
            ' The text style is applied across the row first, and the numeric styles then replace
            ' it per column; in the reverse order every column would end up as text.
            m_sht.Cells(intWk_LastRow, enmCol.ToMon, intWk_LastRow, m_sht.ColumnCount - 1).StyleName = C_STYLENAME_TEXT
            m_sht.Cells(intWk_LastRow, enmCol.ToMon).StyleName = C_STYLENAME_NUM
            m_sht.Cells(intWk_LastRow, enmCol.ToDay).StyleName = C_STYLENAME_NUM
            m_sht.Cells(intWk_LastRow, enmCol.Kakerit).StyleName = C_STYLENAME_RITU
            m_sht.Cells(intWk_LastRow, enmCol.TnkNuki, intWk_LastRow, enmCol.TnkKomi).StyleName = C_STYLENAME_TANKA

            m_sht.Cells(intWk_LastRow, enmCol.ToMon).Value = 0
            m_sht.Cells(intWk_LastRow, enmCol.AddTextMon).Text = "か月"
            m_sht.Cells(intWk_LastRow, enmCol.ToDay).Value = 0
            m_sht.Cells(intWk_LastRow, enmCol.AddTextDay).Text = "日まで"
            m_sht.Cells(intWk_LastRow, enmCol.Kakerit).Value = 0
            m_sht.Cells(intWk_LastRow, enmCol.TnkNuki).Value = 0
            m_sht.Cells(intWk_LastRow, enmCol.TnkKomi).Value = 0

            ' Used when a product has no stored rows, so the sheet starts with the 999/999 row
            ' that SetSpdCellLock protects from deletion and period edits.
            If PI_IsJogen Then
                m_sht.Cells(intWk_LastRow, enmCol.ToMon).Value = 999
                m_sht.Cells(intWk_LastRow, enmCol.ToDay).Value = 999
                m_sht.Cells(intWk_LastRow, enmCol.DelBtn).Locked = True
            End If

            ' New rows carry -1 in the hidden counter, while loaded rows carry the CNTER read with
            ' them; KousinKikanTnk writes this value back with the row.
            m_sht.Cells(intWk_LastRow, enmCol.Cnter).Value = -1

            If SetSpdCellLock(intWk_LastRow, intWk_LastRow, strWk_ErrMSg) < 0 Then
                Exit Try
            End If

            intWk_Ret = 0
        Catch ex As Exception
            strWk_ErrMSg = ex.Message & vbCrLf & vbCrLf & New StackTrace().GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & New StackTrace().GetFrame(0).GetMethod.Name
        Finally
            If (strWk_ErrMSg <> "") Then
                MessageBox.Show(strWk_ErrMSg, "商品別期間単価登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return intWk_Ret
    End Function

    ''' <summary>
    ''' フッダーエリアへ説明文を表示する
    ''' </summary>
    ''' <param name="PI_Row"></param>
    ''' <param name="PI_Col"></param>
    ''' <remarks></remarks>
    Private Sub ShowSetumei(ByVal PI_Row As Integer, ByVal PI_Col As Integer)
        Select Case PI_Col
            Case enmCol.DelBtn
                lblSetumei.Text = "【削除】この行を削除する場合はチェックをつけてください。この商品の全期間の登録内容を削除する場合は下の削除(F9)ボタンをクリックしてください"
            Case enmCol.ToMon
                lblSetumei.Text = "【期間(月)】単価/掛率を適用する貸出期間の月数を指定してください。終了日と開始日の月数差を指定します"
            Case enmCol.ToDay
                lblSetumei.Text = "【期間(日)】単価/掛率を適用する貸出期間の日数を指定してください。終了日と開始日の日数差を指定します。貸出日当日返却の場合は０日、翌日返却の場合は１日を設定します"
            Case enmCol.KikanNm
                lblSetumei.Text = "【期間名称】期間の名称を入力してください"
            Case enmCol.Kakerit
                lblSetumei.Text = "【掛率】この期間の商品単価掛率を指定してください"
            Case enmCol.TnkNuki
                lblSetumei.Text = "【単価(税抜)】この期間の税抜単価を指定してください"
            Case Else
                lblSetumei.Text = ""
        End Select

    End Sub

    ''' <summary>
    ''' Footer help text for the selection controls above the grid, chosen by the name of the
    ''' control that received focus.
    ''' </summary>
    Private Sub txtCd_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtHinCd.Enter, radKikanFl_Rit.Enter, radKikanFl_Tnk.Enter, btnKakutei.Enter
        Select Case DirectCast(sender, Control).Name
            Case "txtHinCd"
                lblSetumei.Text = "【商品】掛率または単価を設定する商品を指定してください。商品コードを指定しない場合、期間単価未登録の全商品が対象になります。"
            Case "radKikanFl_Rit", "radKikanFl_Tnk"
                lblSetumei.Text = "【登録区分】期間掛率または期間単価のどちらかを選択してください"
            Case "btnKakutei"
                lblSetumei.Text = "【入力へ進む】クリックすると掛率/単価を表示します"
            Case Else
                lblSetumei.Text = ""
        End Select
    End Sub

    ''' <summary>
    ''' Footer help text for the function buttons, chosen by button name; F7 and F8 show nothing.
    ''' </summary>
    Private Sub btnF5_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnF5.Enter, _
        btnF6.Enter, btnF7.Enter, btnF8.Enter, btnF9.Enter, btnF10.Enter, btnF11.Enter, btnF12.Enter

        Select Case DirectCast(sender, Control).Name
            Case "btnF5"
                lblSetumei.Text = "【登録】入力内容を保存します"
            Case "btnF6"
                lblSetumei.Text = "【取消】入力内容を破棄して商品指定に戻ります"
            Case "btnF7"
                lblSetumei.Text = ""
            Case "btnF8"
                lblSetumei.Text = ""
            Case "btnF10"
                lblSetumei.Text = "【出力】エクセル出力、テキスト出力をします"
            Case "btnF11"
                lblSetumei.Text = "【複写】この商品の期間単価をもとに別の商品の期間単価を作成します"
            Case "btnF9"
                lblSetumei.Text = "【削除】この商品の期間単価をすべて削除します。特定の行（期間）のみ削除する場合は各行の削除チェックをONにして更新してください"
            Case "btnF12"
                lblSetumei.Text = "【終了】入力/変更内容を破棄してこの画面を終了します"
            Case Else
                lblSetumei.Text = ""
        End Select
    End Sub

#End Region

#Region "商品コード(Cd)"
    ''' <summary>
    ''' The overlay editors share the grid's navigation handler, so arrow, Home, End and Enter move
    ''' between cells in the same way whether the key reaches an editor or the grid.
    ''' </summary>
    Private Sub txtJigyouCd_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtItiranNum.KeyDown, txtItiranNum.KeyDownArrow, txtItiranTnk.KeyDown, txtItiranTnk.KeyDownArrow, txtItiranStr.KeyDown
        FncItiranKeyDown(sender, e)
    End Sub

    ''' <summary>
    ''' When an overlay editor (name starting with txtItiran or cboItiran) has focus, Tab moves to
    ''' the control after spdMeisai instead of staying in the grid; other keys and other controls
    ''' keep the default handling.
    ''' </summary>
    Protected Overrides Function ProcessDialogKey(ByVal keyData As System.Windows.Forms.Keys) As Boolean

        If Mid(Me.ActiveControl.Name, 1, 9) = "txtItiran" Or Mid(Me.ActiveControl.Name, 1, 9) = "cboItiran" Then
            If keyData = Windows.Forms.Keys.Tab Then
                'SelectNextControlで(Tab)キーのナビゲート処理
                Me.SelectNextControl(spdMeisai, True, True, True, True)
                Return True
            Else
                Return MyBase.ProcessDialogKey(keyData)
            End If
        Else
            Return MyBase.ProcessDialogKey(keyData)
        End If
    End Function

    ''' <summary>
    ''' Moves the overlay editor between cells on Enter, arrow, Home and End without modifiers,
    ''' writing back the current value first. Returns True when the key was used for navigation.
    ''' </summary>
    Private Function FncItiranKeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) As Boolean
        Dim strWk_ErrMSg As String = ""
        Dim NewRow As Integer
        Dim NewCol As Integer
        Try

            ' While a drop-down is open, keys go to the drop-down and no cell move happens.
            If CtlDef.GetCustomControlIsDroppedDown(sender) Then
                Exit Try
            End If

            Select Case e.KeyCode
                Case Keys.Enter
                    If e.Control = False And e.Alt = False And e.Shift = False Then

                        'スプレッドの全項目から次の入力可能項目を取得する
                        e.Handled = True
                        HideEditor()
                        ' HideEditor runs first so the value is in the cell; SubSearchNextCell
                        ' then chooses the next cell from the current position.
                        SpdComm.SubSearchNextCell(Me.m_sht, Me.m_curRow, Me.m_curCol, NewRow, NewCol)
                        ShowEditor(NewRow, NewCol)

                    End If
                Case Keys.Up
                    If e.Control = False And e.Alt = False And e.Shift = False Then
                        ' At row 0, Up is left unhandled so the editor keeps the key.
                        If Me.m_curRow = 0 Then Exit Try
                        e.Handled = True
                        HideEditor()
                        NewRow = Me.m_curRow - 1
                        NewCol = Me.m_curCol

                        ShowEditor(NewRow, NewCol)
                    End If
                Case Keys.Down
                    If e.Control = False And e.Alt = False And e.Shift = False Then
                        ' At the last row, Down is left unhandled in the same way.
                        If Me.m_curRow = Me.m_sht.RowCount - 1 Then Exit Try
                        e.Handled = True
                        HideEditor()
                        NewRow = Me.m_curRow + 1
                        NewCol = Me.m_curCol

                        ShowEditor(NewRow, NewCol)
                    End If

                ' Left leaves the cell only when the caret is at position 0 with no selection;
                ' otherwise it moves the caret inside the text.
                Case Keys.Left
                    If e.Control = False And e.Alt = False And e.Shift = False Then
                        If Me.m_curCol = enmCol.DelBtn Then Exit Try
                        If TypeOf sender Is GrapeCity.Win.Editors.GcTextBox Then
                            With DirectCast(sender, GrapeCity.Win.Editors.GcTextBox)
                                If .SelectionStart <> 0 Or .SelectionLength <> 0 Then Exit Try
                            End With
                        ElseIf TypeOf sender Is GrapeCity.Win.Editors.GcNumber Then
                            With DirectCast(sender, GrapeCity.Win.Editors.GcNumber)
                                If .SelectionStart <> 0 Or .SelectionLength <> 0 Then Exit Try
                            End With
                        End If

                        e.Handled = True
                        HideEditor()
                        NewRow = Me.m_curRow
                        NewCol = Me.m_curCol

                        'カーソル左でひとつまえの表示可能列を探す
                        For i As Integer = Me.m_curCol - 1 To 0 Step -1
                            If m_sht.Columns(i).Visible Then
                                NewCol = i
                                Exit For
                            End If
                        Next

                        ShowEditor(NewRow, NewCol)
                    End If

                Case Keys.Right
                    If e.Control = False And e.Alt = False And e.Shift = False Then
                        ' Right leaves the cell only when the caret is at the end of the text with
                        ' no selection. From TnkKomi (8), the only column to the right is the
                        ' hidden Cnter (9), so NewCol stays 8 and the same cell is shown again.
                        If Me.m_curCol = Me.m_sht.ColumnCount - 1 Then Exit Try
                        If TypeOf sender Is GrapeCity.Win.Editors.GcTextBox Then
                            With DirectCast(sender, GrapeCity.Win.Editors.GcTextBox)
                                If .SelectionStart <> .Text.Length Or .SelectionLength <> 0 Then Exit Try
                            End With
                        ElseIf TypeOf sender Is GrapeCity.Win.Editors.GcNumber Then
                            With DirectCast(sender, GrapeCity.Win.Editors.GcNumber)
                                If .SelectionStart <> .Text.Length Or .SelectionLength <> 0 Then Exit Try
                            End With
                        End If

                        e.Handled = True
                        HideEditor()
                        NewRow = Me.m_curRow
                        NewCol = Me.m_curCol

                        'カーソル右でひとつあとの表示可能列を探す
                        For i As Integer = Me.m_curCol + 1 To Me.m_sht.Columns.Count - 1
                            If m_sht.Columns(i).Visible Then
                                NewCol = i
                                Exit For
                            End If
                        Next

                        ShowEditor(NewRow, NewCol)
                    End If

                ' Home jumps to the delete column once the caret is at the start. That column has
                ' no overlay, so focus lands on the grid itself.
                Case Keys.Home
                    If e.Control = False And e.Alt = False And e.Shift = False Then
                        If Me.m_curCol = enmCol.DelBtn Then Exit Try
                        If TypeOf sender Is GrapeCity.Win.Editors.GcTextBox Then
                            With DirectCast(sender, GrapeCity.Win.Editors.GcTextBox)
                                If .SelectionStart <> 0 Or .SelectionLength <> 0 Then Exit Try
                            End With
                        ElseIf TypeOf sender Is GrapeCity.Win.Editors.GcNumber Then
                            With DirectCast(sender, GrapeCity.Win.Editors.GcNumber)
                                If .SelectionStart <> 0 Or .SelectionLength <> 0 Then Exit Try
                            End With
                        End If

                        e.Handled = True
                        HideEditor()
                        NewRow = Me.m_curRow
                        NewCol = enmCol.DelBtn

                        ShowEditor(NewRow, NewCol)
                    End If

                ' End scans backward from the last column to the first visible one after the
                ' current. For example, in rate mode from ToMon it skips the hidden Cnter and
                ' price columns and lands on Kakerit (6).
                Case Keys.End
                    If e.Control = False And e.Alt = False And e.Shift = False Then
                        If Me.m_curCol = Me.m_sht.ColumnCount - 1 Then Exit Try
                        If TypeOf sender Is GrapeCity.Win.Editors.GcTextBox Then
                            With DirectCast(sender, GrapeCity.Win.Editors.GcTextBox)
                                If .SelectionStart <> .Text.Length Or .SelectionLength <> 0 Then Exit Try
                            End With
                        ElseIf TypeOf sender Is GrapeCity.Win.Editors.GcNumber Then
                            With DirectCast(sender, GrapeCity.Win.Editors.GcNumber)
                                If .SelectionStart <> .Text.Length Or .SelectionLength <> 0 Then Exit Try
                            End With
                        End If

                        e.Handled = True
                        HideEditor()
                        NewRow = Me.m_curRow
                        NewCol = Me.m_curCol
                        For i As Integer = Me.m_sht.ColumnCount - 1 To Me.m_curCol + 1 Step -1
                            If m_sht.Columns(i).Visible Then
                                NewCol = i
                                Exit For
                            End If
                        Next
                        ShowEditor(NewRow, NewCol)
                    End If

            End Select

        Catch ex As Exception
            strWk_ErrMSg = ex.Message & vbCrLf & vbCrLf & New StackTrace().GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & New StackTrace().GetFrame(0).GetMethod.Name
        Finally
            If (strWk_ErrMSg <> "") Then
                MessageBox.Show(strWk_ErrMSg, "商品別期間単価登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
        ' Returns whether the key was used for navigation, which the callers ignore; e.Handled
        ' itself stops further processing.
        Return e.Handled
    End Function

#End Region

    ''' <summary>
    ''' Resets the output message only; called after a successful save or delete before returning to
    ''' Init mode.
    ''' </summary>
    Private Sub InitControl(ByRef PO_ErrMsg As String)
        Try
            PO_ErrMsg = ""

        Catch ex As Exception
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & New StackTrace().GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & New StackTrace().GetFrame(0).GetMethod.Name
        End Try
    End Sub

    ''' <summary>
    ''' 更新業務処理実行
    ''' </summary>
    ''' <remarks></remarks>
    ''' <history></history>
    Protected Overrides Sub SubF5Syori()

        Dim strWk_Err As String = ""
        Dim blnWk_Closed As Boolean = False
        Try
            ' HideEditor comes first so the value still being typed is in the sheet before the
            ' checks read it.
            Call HideEditor()

            lblSetumei.Text = ""
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor
            Ani_ProgressRev1.StartDsp()

            ' A failed check has already shown its message and moved to the bad cell; the Exit Sub
            ' still runs the Finally, which enables the form again because blnWk_Closed is False.
            If FncErrCheck_Kousin() < 0 Then Exit Sub

            FK01.FK01_WriteOpeLog("更新", "商品コード: " & Me.txtHinCd.Text & ", 登録区分: " & If(Me.radKikanFl_Rit.Checked, Me.radKikanFl_Rit.Text, Me.radKikanFl_Tnk.Text))

            'メイン処理
            blnWk_Closed = True
            ' Once the worker starts, enabling the form again is left to
            ' bgWorkerKousin_RunWorkerCompleted.
            Me.bgWorkerKousin.RunWorkerAsync()

        Catch ex As Exception
            strWk_Err = ex.Message & vbCrLf & vbCrLf & New StackTrace().GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & New StackTrace().GetFrame(0).GetMethod.Name
        Finally
            If (strWk_Err <> "") Then
                MessageBox.Show(strWk_Err, "商品別期間単価登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            'エラー等で中断する場合
            If blnWk_Closed = False Then
                Me.Enabled = True
                Me.Cursor = Cursors.Default
                Ani_ProgressRev1.EndDsp()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' 取消業務処理実行
    ''' </summary>
    ''' <remarks></remarks>
    ''' <history></history>
    Protected Overrides Sub SubF6Syori()
        Dim strWk_Err As String = ""
        Try
            Call HideEditor()

            ' Answering No puts the editor back on the current cell, or on row 0 column 1 when
            ' m_curRow is negative.
            If MessageBox.Show("表示内容を破棄してよろしいですか？", "商品別期間単価登録", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.No Then
                'スプレッドフォーカス戻し
                If m_curRow < 0 Then
                    ShowEditor(0, 1)
                Else
                    ShowEditor(m_curRow, m_curCol)
                End If

                Exit Sub
            End If

            SubChangeMode(MyMode.Init)

        Catch ex As Exception
            strWk_Err = ex.Message & vbCrLf & vbCrLf & New StackTrace().GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & New StackTrace().GetFrame(0).GetMethod.Name
        Finally
            If (strWk_Err <> "") Then
                MessageBox.Show(strWk_Err, "商品別期間単価登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    Protected Overrides Sub SubF7Syori()

    End Sub

    Protected Overrides Sub SubF8Syori()

    End Sub

    ''' <summary>
    ''' 期間単価データ全削除
    ''' </summary>
    ''' <remarks></remarks>
    ''' <history></history>
    Protected Overrides Sub SubF9Syori()
        Dim strWk_ErrMSg As String = ""
        Dim blnWk_Closed As Boolean = False

        Try
            Call HideEditor()

            lblSetumei.Text = ""
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor
            Ani_ProgressRev1.StartDsp()


            ' The question is asked after the form is disabled; answering No exits, and the
            ' Finally enables the form again because blnWk_Closed is still False.
            If MessageBox.Show("この商品の期間単価データをすべて削除してもよろしいですか？", "商品別期間単価登録", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No Then
                Exit Sub
            End If

            FK01.FK01_WriteOpeLog("削除", "商品コード: " & Me.txtHinCd.Text)

            blnWk_Closed = True
            ' The button object itself is the argument; bgWorkerKousin_DoWork compares it by
            ' reference to choose full deletion.
            Me.bgWorkerKousin.RunWorkerAsync(btnF9)

        Catch ex As Exception
            strWk_ErrMSg = ex.Message & vbCrLf & vbCrLf & New StackTrace().GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & New StackTrace().GetFrame(0).GetMethod.Name
        Finally
            If (strWk_ErrMSg <> "") Then
                MessageBox.Show(strWk_ErrMSg, "商品別期間単価登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            'エラー等で中断する場合
            If blnWk_Closed = False Then
                Me.Enabled = True
                Me.Cursor = Cursors.Default
                Ani_ProgressRev1.EndDsp()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' 期間単価出力
    ''' </summary>
    ''' <remarks></remarks>
    ''' <history></history>
    Protected Overrides Sub SubF10Syori()
        Dim strWk_Err As String = ""
        Dim frmWk_ItkNaiyou As FRM_M61_002

        Try
            frmWk_ItkNaiyou = New FRM_M61_002

            frmWk_ItkNaiyou.txtHinCd.Text = Me.txtHinCd.Text
            frmWk_ItkNaiyou.txtHinCd.CdCheck()

            Call SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F10, FRM_COM01_001.SyoriBtnState.InUse)

            frmWk_ItkNaiyou.ShowDialog(Me)
            frmWk_ItkNaiyou.Dispose()

        Catch ex As Exception
            strWk_Err = ex.Message & vbCrLf & vbCrLf & New StackTrace().GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & New StackTrace().GetFrame(0).GetMethod.Name
        Finally
            If (strWk_Err <> "") Then
                MessageBox.Show(strWk_Err, "商品別期間単価登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

            Call SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F10, FRM_COM01_001.SyoriBtnState.CanUse)
        End Try
    End Sub

    ''' <summary>
    ''' 期間単価再登録（複写）
    ''' </summary>
    ''' <remarks></remarks>
    ''' <history></history>
    Protected Overrides Sub SubF11Syori()
        Dim strWk_Err As String = ""
        Dim frmWk_BasicNyuryoku As FRM_M61_003 = Nothing

        Try
            frmWk_BasicNyuryoku = New FRM_M61_003()

            frmWk_BasicNyuryoku.txtNewHinCd.Text = Me.txtHinCd.Text

            Call SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F11, FRM_COM01_001.SyoriBtnState.InUse)

            If frmWk_BasicNyuryoku.ShowDialog(Me) <> Windows.Forms.DialogResult.OK Then
                Exit Try
            End If

            ' The rows on screen are kept. Only the product code, names and tax information
            ' change, so the next F5 saves these rows under the new code.
            Me.txtHinCd.Text = frmWk_BasicNyuryoku.txtNewHinCd.Text
            Me.lblHinNm.Text = frmWk_BasicNyuryoku.txtNewHinCd.m_Nm1
            Me.lblHinNm2.Text = frmWk_BasicNyuryoku.txtNewHinCd.m_Nm2
            ' Validation reloads m_hinInfo and m_zeirit for the new code, so prices derived from
            ' now on use that product's tax rate and rounding; prices already in the sheet are not
            ' recalculated.
            txtHinCd_Validated(Nothing, Nothing)

            frmWk_BasicNyuryoku.Dispose()
            ' Set to Nothing after disposing so the Finally does not dispose the dialog a second
            ' time.
            frmWk_BasicNyuryoku = Nothing

            Call SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F11, FRM_COM01_001.SyoriBtnState.CanUse)
            Me.ActiveControl = Me.spdMeisai
            SubChangeMode(MyMode.Kakutei)

        Catch ex As Exception
            strWk_Err = ex.Message & vbCrLf & vbCrLf & New StackTrace().GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & New StackTrace().GetFrame(0).GetMethod.Name
        Finally

            If Not frmWk_BasicNyuryoku Is Nothing Then
                frmWk_BasicNyuryoku.Dispose()
                frmWk_BasicNyuryoku = Nothing
            End If

            Call SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F11, FRM_COM01_001.SyoriBtnState.CanUse)
            If (strWk_Err <> "") Then
                MessageBox.Show(strWk_Err, "商品別期間単価登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' 項目check
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function FncErrCheck_Key() As Integer
        Dim i_Ret As Integer = -255
        Dim strWk_ErrMSg As String = ""

        Try
            ' No key checks are performed, so this path always returns 0 unless an exception
            ' occurs.
            i_Ret = 0

        Catch ex As Exception
            strWk_ErrMSg = ex.Message & vbCrLf & vbCrLf & New StackTrace().GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & New StackTrace().GetFrame(0).GetMethod.Name
        Finally
            ' This Finally re-enables the form and stops the progress display only when the check
            ' fails. On success the form stays disabled while the display worker runs.
            If i_Ret <> 0 Then
                Me.Enabled = True
                Me.Cursor = Cursors.Default
                Ani_ProgressRev1.EndDsp()
            End If
            If (strWk_ErrMSg <> "") Then
                MessageBox.Show(strWk_ErrMSg, "商品別期間単価登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return i_Ret
    End Function

    ''' <summary>
    ''' 更新ボタン押下時のチェック
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function FncErrCheck_Kousin() As Integer

        Dim strWk_ErrMSg As String = ""
        Dim i As Integer

        Dim intErrRow As Integer = -1
        Dim intErrCol As Integer = -1

        Dim i_Ret As Integer = -255

        Try

            ' Rows are checked in sheet order, and the first error found ends the whole check.
            For i = 0 To m_sht.RowCount - 1

                '削除行の場合チェックしない
                If CBool(m_sht.Cells(i, enmCol.DelBtn).Value) Then Continue For

                '期間名称の入力チェック
                If m_sht.Cells(i, enmCol.KikanNm).Text = "" Then
                    strWk_ErrMSg = "期間名称を入力して下さい"
                    intErrRow = i
                    intErrCol = enmCol.KikanNm
                    Exit Try
                End If

                '期間重複チェック
                For ii As Integer = 0 To i - 1
                    ' Periods are compared by the displayed text of the month and day cells
                    ' against every earlier row not marked for deletion.
                    If CBool(m_sht.Cells(ii, enmCol.DelBtn).Value) Then Continue For
                    ' Periods compare by displayed text. For example, two rows both showing 3
                    ' months and 0 days are duplicates, and the later row is reported.
                    If m_sht.Cells(ii, enmCol.ToMon).Text = m_sht.Cells(i, enmCol.ToMon).Text And m_sht.Cells(ii, enmCol.ToDay).Text = m_sht.Cells(i, enmCol.ToDay).Text Then
                        strWk_ErrMSg = "期間が重複しています"
                        intErrRow = i
                        intErrCol = enmCol.ToMon
                        Exit Try
                    End If
                Next

                '期間名重複チェック
                For ii As Integer = 0 To i - 1
                    If CBool(m_sht.Cells(ii, enmCol.DelBtn).Value) Then Continue For
                    ' Names compare exactly, so names differing only in letter case count as
                    ' different.
                    If m_sht.Cells(ii, enmCol.KikanNm).Text = m_sht.Cells(i, enmCol.KikanNm).Text Then
                        strWk_ErrMSg = "期間名が重複しています"
                        intErrRow = i
                        intErrCol = enmCol.KikanNm
                        Exit Try
                    End If
                Next

                ' The last row has no later rows to compare with, so the ordering check is skipped
                ' for it.
                If i = m_sht.RowCount - 1 Then Continue For         '最後の行はチェック不要

                '以降の行より期間が長い場合はエラー
                Dim To_Mon As Integer = CInt(m_sht.Cells(i, enmCol.ToMon).Value)
                Dim To_Day As Integer = CInt(m_sht.Cells(i, enmCol.ToDay).Value)

                For ii As Integer = i + 1 To m_sht.RowCount - 1

                    '削除行の場合チェックしない
                    If CBool(m_sht.Cells(ii, enmCol.DelBtn).Value) Then Continue For

                    Dim From_Mon As Integer = CInt(m_sht.Cells(ii, enmCol.ToMon).Value)
                    Dim From_Day As Integer = CInt(m_sht.Cells(ii, enmCol.ToDay).Value)

                    ' A row is rejected when its period is longer than that of a later,
                    ' non-deleted row: more months, or the same months and more days. For example,
                    ' 3 months 0 days above 1 month 5 days is an error.
                    If To_Mon > From_Mon Or (To_Mon = From_Mon And To_Day > From_Day) Then
                        strWk_ErrMSg = CStr(i + 1) & "行目の期間が" & CStr(ii + 1) & "行目の期間より長いです。" & vbCrLf & _
                                                                             "期間は小さいほうを上から順に並べてください"
                        intErrRow = i
                        intErrCol = enmCol.ToMon
                        Exit Try
                    End If

                Next

            Next

            i_Ret = 0
        Catch ex As Exception
            strWk_ErrMSg = ex.Message & vbCrLf & vbCrLf & New StackTrace().GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & New StackTrace().GetFrame(0).GetMethod.Name
        Finally

            ' Row errors are shown after the editor is placed on the bad cell, and the text is
            ' cleared so the plain message below does not show it twice.
            If (intErrRow <> -1) And (intErrCol <> -1) Then
                Me.Enabled = True
                Me.ActiveControl = spdMeisai
                ShowEditor(intErrRow, intErrCol)
                If strWk_ErrMSg <> "" Then
                    MessageBox.Show(strWk_ErrMSg, "商品別期間単価登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    strWk_ErrMSg = ""
                End If
            End If

            ' Exception messages have no cell to point at and are shown here.
            If strWk_ErrMSg <> "" Then
                MessageBox.Show(strWk_ErrMSg, "商品別期間単価登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return i_Ret
    End Function

    ''' <summary>
    ''' 期間単価更新
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function KousinKikanTnk() As Integer
        Dim strWk_ErrMSg As String = ""
        Dim i As Integer

        Dim lst_Wk As New List(Of CLS_M61_KikanTnk.gtypKikanTnk)
        Dim typWk_KikanTnk As New CLS_M61_KikanTnk.gtypKikanTnk

        Dim i_Ret As Integer = -255

        Try

            For i = 0 To m_sht.RowCount - 1
                ' Initialize runs at the top of each pass, so no field from the previous row
                ' carries over, including for skipped rows.
                typWk_KikanTnk.Initialize()

                '削除行は登録しない
                If CBool(m_sht.Cells(i, enmCol.DelBtn).Value) Then Continue For

                typWk_KikanTnk.HIN_CD = Me.txtHinCd.Text
                ' LINE_NO follows the sheet position, so deleted rows leave gaps. For example,
                ' with row 2 of 3 marked for deletion, the saved line numbers are 1 and 3.
                typWk_KikanTnk.LINE_NO = i + 1
                typWk_KikanTnk.KIKAN_NM = m_sht.Cells(i, enmCol.KikanNm).Text
                typWk_KikanTnk.TO_MON = CInt(m_sht.Cells(i, enmCol.ToMon).Text)
                typWk_KikanTnk.TO_DAY = CInt(m_sht.Cells(i, enmCol.ToDay).Text)
                ' Only the active mode's values are stored; rate mode writes 0 for both prices,
                ' and price mode writes 0 for the rate.
                If Me.radKikanFl_Rit.Checked Then
                    typWk_KikanTnk.KIKAN_TNK_FL = FKDef.genmKikanTnkFl.Rit
                    typWk_KikanTnk.KAKERIT = CDec(m_sht.Cells(i, enmCol.Kakerit).Value)
                    typWk_KikanTnk.TNK_NUKI = 0
                    typWk_KikanTnk.TNK_KOMI = 0
                Else
                    typWk_KikanTnk.KIKAN_TNK_FL = FKDef.genmKikanTnkFl.Tnk
                    typWk_KikanTnk.KAKERIT = 0
                    typWk_KikanTnk.TNK_NUKI = CDec(m_sht.Cells(i, enmCol.TnkNuki).Value)
                    typWk_KikanTnk.TNK_KOMI = CDec(m_sht.Cells(i, enmCol.TnkKomi).Value)
                End If
                ' The counter read with the row, or -1 for a row added on screen, is passed to the
                ' data class unchanged.
                typWk_KikanTnk.CNTER = CInt(m_sht.Cells(i, enmCol.Cnter).Value)

                lst_Wk.Add(typWk_KikanTnk)
            Next

            If KikanTnkWriteList(lst_Wk, strWk_ErrMSg) < 0 Then
                Exit Try
            End If

            i_Ret = 0
        Catch ex As Exception
            strWk_ErrMSg = ex.Message & vbCrLf & vbCrLf & New StackTrace().GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & New StackTrace().GetFrame(0).GetMethod.Name
        Finally

            If strWk_ErrMSg <> "" Then
                MessageBox.Show(strWk_ErrMSg, "商品別期間単価登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return i_Ret
    End Function

    ''' <summary>
    ''' 期間単価一覧を書き込む（更新）
    ''' </summary>
    ''' <param name="PI_WriteData"></param>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function KikanTnkWriteList(ByRef PI_WriteData As List(Of CLS_M61_KikanTnk.gtypKikanTnk), ByRef PO_ErrMsg As String) As Integer
        Dim i_Ret As Integer = -255
        Dim blnWk_TrnBegun As Boolean
        Dim i_Seq As Integer
        Dim i_Res As Integer
        Dim typWk_KikanTnk As CLS_M61_KikanTnk.gtypKikanTnk

        Try
            PO_ErrMsg = ""

            ' A missing or empty list returns 0 without opening a transaction, so nothing is
            ' deleted or inserted.
            If PI_WriteData Is Nothing Then
                i_Ret = 0
                Exit Try
            End If
            If PI_WriteData.Count = 0 Then
                i_Ret = 0
                Exit Try
            End If

            '---------------------------------------------------------
            ' トランザクション開始
            If 0 <> m_clsKikanTnk.m_Com01.BeginTrans() Then
                PO_ErrMsg = "トランザクションの開始に失敗しました。"
                Exit Try
            End If
            blnWk_TrnBegun = True

            'マイ・レコード・ロック
            i_Res = m_clsKikanTnk.FncLockMyRec(Me.txtHinCd.Text, PO_ErrMsg, PI_WriteData(0).CNTER)
            If i_Res <> -150 AndAlso i_Res <> 0 Then
                Exit Try
            End If

            ' Deleting the whole code before inserting is what removes rows marked for deletion or
            ' dropped from the sheet.
            i_Res = m_clsKikanTnk.FncDelete(Me.txtHinCd.Text, PO_ErrMsg)
            If i_Res <> 0 Then
                Exit Try
            End If

            '処理区分による処理
            For i_Seq = 0 To PI_WriteData.Count - 1

                typWk_KikanTnk = PI_WriteData(i_Seq)

                ' Records are inserted in list order, which is the sheet's top-to-bottom order.
                i_Res = m_clsKikanTnk.FncInsert(typWk_KikanTnk, False, PO_ErrMsg)
                If i_Res <> 0 Then
                    Exit Try
                End If
            Next

            'コミット
            m_clsKikanTnk.m_Com01.Commit()
            blnWk_TrnBegun = False

            '終了処理
            i_Ret = 0

        Catch ex As Exception
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & New StackTrace().GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & New StackTrace().GetFrame(0).GetMethod.Name
        Finally
            ' Rollback happens only when the transaction was begun and the method has not reached
            ' success.
            If i_Ret <> 0 And blnWk_TrnBegun = True Then
                m_clsKikanTnk.m_Com01.RollBack()
                blnWk_TrnBegun = False
            End If
        End Try
        Return i_Ret
    End Function

    ''' <summary>
    ''' Deletes every stored row of the current product in one transaction, using the same lock rule
    ''' as KikanTnkWriteList but with counter -1. Returns 0 on success; otherwise rolls back and
    ''' leaves the message in PO_ErrMsg.
    ''' </summary>
    Private Function KikanTnkAllDelete(ByRef PO_ErrMsg As String) As Integer
        Dim i_Ret As Integer = -255
        Dim blnWk_TrnBegun As Boolean
        Dim i_Res As Integer

        Try
            PO_ErrMsg = ""

            '---------------------------------------------------------
            ' トランザクション開始
            If 0 <> m_clsKikanTnk.m_Com01.BeginTrans() Then
                PO_ErrMsg = "トランザクションの開始に失敗しました。"
                Exit Try
            End If
            blnWk_TrnBegun = True

            'マイ・レコード・ロック
            i_Res = m_clsKikanTnk.FncLockMyRec(Me.txtHinCd.Text, PO_ErrMsg, -1)
            If i_Res <> -150 AndAlso i_Res <> 0 Then
                Exit Try
            End If

            i_Res = m_clsKikanTnk.FncDelete(Me.txtHinCd.Text, PO_ErrMsg)
            If i_Res <> 0 Then
                Exit Try
            End If

            'コミット
            m_clsKikanTnk.m_Com01.Commit()
            blnWk_TrnBegun = False

            '終了処理
            i_Ret = 0

        Catch ex As Exception
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & New StackTrace().GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & New StackTrace().GetFrame(0).GetMethod.Name
        Finally
            If i_Ret <> 0 And blnWk_TrnBegun = True Then
                m_clsKikanTnk.m_Com01.RollBack()
                blnWk_TrnBegun = False
            End If
        End Try
        Return i_Ret
    End Function

#Region "　非同期処理　"
    '１＞				
    Private Sub bgWorkerKousin_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bgWorkerKousin.DoWork
        Dim strWk_Err As String = ""
        Dim i_Ret As Integer

        Try
            'BackgroundWorker 時の戻り値
            e.Result = -255
            i_Ret = -255

            ' btnF9 as argument selects full deletion; SubF5Syori passes no argument, which
            ' selects the normal save.
            If e.Argument Is btnF9 Then
                i_Ret = KikanTnkAllDelete(strWk_Err)
            Else
                i_Ret = KousinKikanTnk()
            End If

            e.Result = i_Ret
        Catch ex As Exception
        Finally
            If (strWk_Err <> "") Then
                MessageBox.Show(strWk_Err, "商品別期間単価登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub
    '２＞				
    Private Sub bgWorkerKousin_ProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles bgWorkerKousin.ProgressChanged
    End Sub
    '３＞				
    Private Sub bgWorkerKousin_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgWorkerKousin.RunWorkerCompleted
        Dim strWk_Err As String = ""
        Try
            If CInt(e.Result) = -255 Then
                FK01.FK01_FncToTopGamenEx(Me.Handle, strWk_Err)
            Else
                Call InitControl(strWk_Err)

                Call SubChangeMode(MyMode.Init)
            End If

        Catch ex As Exception
            strWk_Err = ex.Message & vbCrLf & vbCrLf & New StackTrace().GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & New StackTrace().GetFrame(0).GetMethod.Name
        Finally
            'スプレッドロックコントロールのロック解除
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            Ani_ProgressRev1.EndDsp()
            If (strWk_Err <> "") Then
                MessageBox.Show(strWk_Err, "商品別期間単価登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' The confirm button goes through the same path as pressing Enter in the code box.
    ''' </summary>
    Private Sub btnKakutei_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnKakutei.Click
        txtHinCd_KeyDown(txtHinCd, New KeyEventArgs(Keys.Enter))
    End Sub

    ''' <summary>
    ''' Disables the form, runs FncErrCheck_Key and starts bgWorkerHyoji to load the rows. When the
    ''' check fails or an exception occurs, the Finally enables the form again; once the worker
    ''' starts, its completion handler does so.
    ''' </summary>
    Private Sub SubModeKakutei()
        Dim strWk_Err As String = ""

        Dim blnWk_Closed As Boolean = False

        Try
            '---------------------------------------------------------
            lblSetumei.Text = ""
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor
            Ani_ProgressRev1.StartDsp()

            If FncErrCheck_Key() <> 0 Then Exit Sub

            blnWk_Closed = True
            Me.bgWorkerHyoji.RunWorkerAsync()

        Catch ex As Exception
            strWk_Err = ex.Message & vbCrLf & vbCrLf & New StackTrace().GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & New StackTrace().GetFrame(0).GetMethod.Name
        Finally
            If (strWk_Err <> "") Then
                MessageBox.Show(strWk_Err, "商品別期間単価登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            'エラー等で中断する場合
            If blnWk_Closed = False Then
                Me.Enabled = True
                Me.Cursor = Cursors.Default
                Ani_ProgressRev1.EndDsp()
            End If
        End Try
    End Sub

#Region "　非同期処理　"
    '１＞				
    Private Sub bgWorkerHyoji_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bgWorkerHyoji.DoWork
        Dim strWk_Err As String = ""
        Dim i_Ret As Integer
        Try
            'BackgroundWorker 時の戻り値
            e.Result = -255
            i_Ret = -255

            FK01.FK01_WriteOpeLog("表示", "商品コード: " & Me.txtHinCd.Text)

            ' An empty code reads the set stored without a product code.
            If Me.txtHinCd.Text = "" Then
                '期間単価取得（商品コードなし）
                i_Ret = m_clsKikanTnk.GetKikanTnk_HinCdNasi(m_kikanTnk, strWk_Err)
            Else
                '期間単価取得
                i_Ret = m_clsKikanTnk.GetKikanTnk(Me.txtHinCd.Text, m_kikanTnk, strWk_Err)
            End If

            Select Case i_Ret
                Case 0, 15
                    '成功またはデータ該当なし
                    e.Result = 0
            End Select

        Catch ex As Exception
            strWk_Err = ex.Message & vbCrLf & vbCrLf & New StackTrace().GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & New StackTrace().GetFrame(0).GetMethod.Name
        Finally
            If (strWk_Err <> "") Then
                MessageBox.Show(strWk_Err, "商品別期間単価登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub
    '２＞				
    Private Sub bgWorkerHyoji_ProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles bgWorkerHyoji.ProgressChanged
    End Sub
    '３＞				
    Private Sub bgWorkerHyoji_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgWorkerHyoji.RunWorkerCompleted
        Dim strWk_Err As String = ""

        Dim intWk_FocusCol As Integer

        Try
            If CInt(e.Result) < 0 Then
                SubChangeMode(MyMode.InitErr)
                FK01.FK01_FncToTopGamenEx(Me.Handle, strWk_Err)
                Exit Try
            End If

            ' The price option is hidden when no code is set, so the no-code set is handled in
            ' rate mode only.
            If txtHinCd.Text = "" Then
                radKikanFl_Tnk.Visible = False
            Else
                radKikanFl_Tnk.Visible = True
            End If

            ' Setting the count to 0 first drops every row of an earlier load before the new count
            ' is applied.
            m_sht.RowCount = 0
            m_sht.RowCount = m_kikanTnk.Count

            If m_sht.RowCount <> 0 Then

                m_sht.Cells(0, enmCol.DelBtn, m_sht.RowCount - 1, enmCol.DelBtn).StyleName = C_STYLENAME_DELCHK
                m_sht.Cells(0, enmCol.ToMon, m_sht.RowCount - 1, m_sht.ColumnCount - 1).StyleName = C_STYLENAME_TEXT
                m_sht.Cells(0, enmCol.ToMon, m_sht.RowCount - 1, enmCol.ToMon).StyleName = C_STYLENAME_NUM
                m_sht.Cells(0, enmCol.ToDay, m_sht.RowCount - 1, enmCol.ToDay).StyleName = C_STYLENAME_NUM
                m_sht.Cells(0, enmCol.Kakerit, m_sht.RowCount - 1, enmCol.Kakerit).StyleName = C_STYLENAME_RITU
                m_sht.Cells(0, enmCol.TnkNuki, m_sht.RowCount - 1, enmCol.TnkNuki).StyleName = C_STYLENAME_TANKA
                m_sht.Cells(0, enmCol.TnkKomi, m_sht.RowCount - 1, enmCol.TnkKomi).StyleName = C_STYLENAME_TANKA

                ' The first record's flag decides the mode for the whole set; 0 selects rate mode.
                If CInt(m_kikanTnk(0).KIKAN_TNK_FL) = 0 Then
                    radKikanFl_Rit.Checked = True
                Else
                    radKikanFl_Tnk.Checked = True
                    ' When the rate option was not already checked, checking the price option
                    ' raises no CheckedChanged for it, so the handler is called directly to switch
                    ' the visible columns.
                    radKikanFl_Rit_CheckedChanged(Nothing, Nothing)
                End If

                For i As Integer = 0 To m_kikanTnk.Count - 1
                    m_sht.Cells(i, enmCol.ToMon).Value = m_kikanTnk(i).TO_MON
                    m_sht.Cells(i, enmCol.AddTextMon).Text = "か月"
                    m_sht.Cells(i, enmCol.ToDay).Value = m_kikanTnk(i).TO_DAY
                    m_sht.Cells(i, enmCol.AddTextDay).Text = "日まで"

                    m_sht.Cells(i, enmCol.KikanNm).Value = m_kikanTnk(i).KIKAN_NM
                    m_sht.Cells(i, enmCol.Kakerit).Value = m_kikanTnk(i).KAKERIT
                    m_sht.Cells(i, enmCol.TnkNuki).Value = m_kikanTnk(i).TNK_NUKI
                    m_sht.Cells(i, enmCol.TnkKomi).Value = m_kikanTnk(i).TNK_KOMI
                    m_sht.Cells(i, enmCol.Cnter).Value = m_kikanTnk(i).CNTER
                Next

                If SetSpdCellLock(0, m_sht.RowCount - 1, strWk_Err) < 0 Then
                    Exit Try
                End If

            Else
                ' With nothing stored, the sheet starts in rate mode with a single 999/999 row.
                radKikanFl_Rit.Checked = True
                If SpdAddRow(True) < 0 Then
                    Exit Try
                End If
            End If

            'スプレッドを初期表示にする
            With Me.spdMeisai

                Me.Enabled = True
                Me.Cursor = Cursors.Default
                Ani_ProgressRev1.EndDsp()

                '最初の項目にフォーカス

                If m_sht.Cells(0, enmCol.ToMon).Text = "999" And m_sht.Cells(0, enmCol.ToDay).Text = "999" Then
                    intWk_FocusCol = enmCol.KikanNm
                Else
                    intWk_FocusCol = enmCol.ToMon
                End If

                m_sht.SetActiveCell(0, intWk_FocusCol)
                spdMeisai.ShowActiveCell(VerticalPosition.Nearest, HorizontalPosition.Nearest)

                Me.grpMeisai.Visible = True

                '件数がゼロでなければエディタ表示andフォーカスセット
                If m_kikanTnk.Count <> 0 Then
                    ShowEditor(0, intWk_FocusCol)
                    ShowSetumei(0, intWk_FocusCol)
                Else
                    Me.ActiveControl = radKikanFl_Rit
                End If


            End With

            ' SubChangeMode runs last and sets focus again from the row count.
            SubChangeMode(MyMode.Kakutei)

        Catch ex As Exception
            strWk_Err = ex.Message & vbCrLf & vbCrLf & New StackTrace().GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & New StackTrace().GetFrame(0).GetMethod.Name
        Finally
            'スプレッドロックコントロールのロック解除
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            Ani_ProgressRev1.EndDsp()
            If (strWk_Err <> "") Then
                MessageBox.Show(strWk_Err, "商品別期間単価登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' On Enter, looks up the typed code and starts loading. An empty code, or one cleared because
    ''' no product was found, asks whether to edit the no-code set; No opens the lookup with F4
    ''' instead.
    ''' </summary>
    Private Sub txtHinCd_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtHinCd.KeyDown
        'スプレッドを初期表示にする
        Dim strWk_Err As String = ""

        Try

            With DirectCast(sender, Ctl_GcCdBox)

                If e.KeyCode = Keys.Enter Then

                    ' A read-only code box means rows are already shown, so Enter does nothing
                    ' until F6 or a save returns to Init mode.
                    If .ReadOnly Then
                        Exit Sub
                    End If

                    ' Validation can clear the text for an unknown code, and the empty branch
                    ' below then handles that case.
                    If .Text <> "" Then txtHinCd_Validated(Nothing, Nothing)

                    If .Text = "" Then
                        Me.lblHinNm.Text = ""
                        Me.lblHinNm2.Text = ""

                        If MessageBox.Show("商品コード無しで登録しますか？" & vbCrLf & _
                                           "商品コードを無しで登録した内容は期間単価を登録していないすべての商品に適用されます。", "商品別期間単価登録", MessageBoxButtons.YesNo, _
                                           MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                            txtHinCd_Validated(Nothing, Nothing)    '品名が表記されないため再度呼び出し
                            Call SubModeKakutei()
                        Else
                            ' Declining the no-code set opens the product lookup, whose selection
                            ' arrives in txtHinCd_SansyoSelected.
                            .ShowSansyo(New KeyEventArgs(Keys.F4))
                        End If
                    Else
                        Call SubModeKakutei()
                    End If
                End If
            End With

        Catch ex As Exception
            strWk_Err = ex.Message & vbCrLf & vbCrLf & New StackTrace().GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & New StackTrace().GetFrame(0).GetMethod.Name
        Finally
            If (strWk_Err <> "") Then
                MessageBox.Show(strWk_Err, "商品別期間単価登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' A code picked from the lookup is validated and loaded at once, as Enter with a filled code
    ''' would do.
    ''' </summary>
    Private Sub txtHinCd_SansyoSelected(ByRef sender As Object, ByVal Cd As String) Handles txtHinCd.SansyoSelected
        txtHinCd_Validated(Nothing, Nothing)
        Call SubModeKakutei()
    End Sub

    ''' <summary>
    ''' 品名表記
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub txtHinCd_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtHinCd.Validated
        Dim strWk_Err As String = ""

        Try

            m_hinInfo.Initialize(False)

            m_zeirit = 0

            If Me.txtHinCd.Text = "" Then Exit Try

            '品名情報取得
            If m_clsHin.GetOneHin(Me.txtHinCd.Text, m_hinInfo, strWk_Err, MstDef.defFindSiyoKbn.All) <> 0 Then
                ' An unknown code clears the box and both name labels, and the tax rate stays 0.
                Me.txtHinCd.Text = ""
                Me.lblHinNm.Text = ""
                Me.lblHinNm2.Text = ""
                Exit Try
            End If

            '課税情報を取得
            m_clsKazei.GetZeirit(m_hinInfo.KAZEI_URICD, Now.ToString("yyyyMMdd", System.Globalization.DateTimeFormatInfo.InvariantInfo), m_zeirit, strWk_Err)

        Catch ex As Exception
            strWk_Err = ex.Message & vbCrLf & vbCrLf & New StackTrace().GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & New StackTrace().GetFrame(0).GetMethod.Name
        Finally
            If (strWk_Err <> "") Then
                MessageBox.Show(strWk_Err, "商品別期間単価登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' The open edit is written back before a normal row is added at the bottom, because SpdAddRow
    ''' changes the row count.
    ''' </summary>
    Private Sub btnAddRow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddRow.Click
        Call HideEditor()

        SpdAddRow(False)
    End Sub

    ''' <summary>
    ''' Marks the active row for deletion instead of removing it; the row stays visible and locked,
    ''' and it is dropped only when saved.
    ''' </summary>
    Private Sub btnDelRow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelRow.Click


        Call HideEditor()

        Dim MyLine As Integer = m_sht.ActiveRowIndex
        ' Only the day text is checked. For example, a row showing 999 days cannot be marked,
        ' whatever its months.
        If m_sht.Cells(MyLine, enmCol.ToDay).Text = "999" Then
            MessageBox.Show("この行は削除できません。全行を削除する場合は画面下部の「削除」ボタンをクリックしてください", "商品別期間単価登録", MessageBoxButtons.OK)
            Exit Sub
        End If

        ' Value 1 reads as True through CBool, as the save and the checks expect.
        m_sht.Cells(MyLine, enmCol.DelBtn).Value = 1
        SetLineBackColor(MyLine)
    End Sub

    ''' <summary>
    ''' Moves the active row up one place, taking all its cells including the hidden counter and the
    ''' delete mark. HideEditor runs first so the typed value moves with the row.
    ''' </summary>
    Private Sub btnUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUp.Click
        Dim activeLine As Integer = Me.m_sht.ActiveRowIndex

        If activeLine <= 0 Then Exit Sub

        Call HideEditor()

        Me.m_sht.MoveRow(activeLine, activeLine - 1, True)

        Me.m_sht.ActiveRowIndex = activeLine - 1

        Call ShowEditor(activeLine - 1, Me.m_sht.ActiveColumnIndex)
    End Sub

    ''' <summary>
    ''' Moves the active row down one place, with the same order of steps as btnUp_Click; the last
    ''' row cannot move down.
    ''' </summary>
    Private Sub btnDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDown.Click
        Dim activeLine As Integer = Me.m_sht.ActiveRowIndex

        If activeLine >= Me.m_sht.RowCount - 1 Then Exit Sub

        Call HideEditor()

        Me.m_sht.MoveRow(activeLine, activeLine + 1, True)

        Me.m_sht.ActiveRowIndex = activeLine + 1

        Call ShowEditor(activeLine + 1, Me.m_sht.ActiveColumnIndex)
    End Sub

    ''' <summary>
    ''' Shows the rate column in rate mode, or both price columns in price mode. The active cell is
    ''' moved off a column that becomes hidden, and focus goes to the checked option.
    ''' </summary>
    Private Sub radKikanFl_Rit_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radKikanFl_Rit.CheckedChanged
        Call HideEditor()
        If radKikanFl_Rit.Checked Then
            m_sht.Columns(enmCol.Kakerit).Visible = True
            m_sht.Columns(enmCol.TnkNuki).Visible = False
            m_sht.Columns(enmCol.TnkKomi).Visible = False

            ' Leaving the active cell on a hidden column would let ShowEditor place an editor over
            ' a cell that cannot be seen.
            If m_sht.ActiveColumnIndex = enmCol.TnkNuki Or m_sht.ActiveColumnIndex = enmCol.TnkKomi Then
                Me.m_sht.SetActiveCell(Me.m_sht.ActiveRowIndex, enmCol.Kakerit)
                spdMeisai.ShowActiveCell(VerticalPosition.Nearest, HorizontalPosition.Nearest)
            End If

            Me.ActiveControl = radKikanFl_Rit
        Else
            m_sht.Columns(enmCol.Kakerit).Visible = False
            m_sht.Columns(enmCol.TnkNuki).Visible = True
            m_sht.Columns(enmCol.TnkKomi).Visible = True

            If m_sht.ActiveColumnIndex = enmCol.Kakerit Then
                Me.m_sht.SetActiveCell(Me.m_sht.ActiveRowIndex, enmCol.TnkNuki)
                spdMeisai.ShowActiveCell(VerticalPosition.Nearest, HorizontalPosition.Nearest)
            End If

            Me.ActiveControl = radKikanFl_Tnk
        End If


    End Sub

End Class
