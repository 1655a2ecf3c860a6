' Form that maintains the staging tables of the handheld-terminal temporary database. Six
' spreadsheets list shipping, return, receiving, stocktaking, order and tracking rows, and the
' form lets the user confirm, add or delete those rows. The constructor creates the single Com01
' connection in m_cnnTempDB_Sub through InitControl, and every later handler reads and writes
' through that field. Each Refresh button reloads a whole table into its sheet. Each confirm, add
' or delete handler builds SQL text from sheet cells, input boxes or entry fields, runs it one
' statement at a time and then empties the sheet, so the user must refresh to see the result.
' Tracking codes entered while confirming shipments (SYORI_FL 0) or returns (SYORI_FL 1) go into
' H03_TUISEKI, which the tracking tab lists and deletes. Option Strict Off allows the late-bound
' assignments used below, such as Me.ActiveControl = sender.
Option Strict Off
Imports GrapeCity.Win.Editors
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.Model
Imports System.Data.OleDb
Imports FarPoint.Win

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FRM_F34_002
    '従来のコンポーネントの設定
    Inherits System.Windows.Forms.Form

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Receiving-tab inputs. The warehouse, supplier, product and inspector code boxes are cleared
    ''' and locked while txtKaisyaCd is empty (see txtKaisyaCd_TextChanged). txtKenpinSur must hold
    ''' a positive Value before an insert is allowed.
    ''' </summary>
    Public WithEvents txtKenpinYmd As Ctl_GcColorDate
    Public WithEvents txtKenpinSur As Ctl_GcColorNum
    Public WithEvents txtSoukoCd As Ctl_GcCdBox
    Public WithEvents txtSirskCd As Ctl_GcCdBox
    Public WithEvents txtHinCd As Ctl_GcCdBox
    Public WithEvents txtHdataNo As Ctl_GcColorText
    Public WithEvents txtKaisyaCd As Ctl_GcColorText
    ''' <summary>
    ''' The _Tana controls repeat the receiving inputs for the stocktaking tab, without supplier or
    ''' order number. txtKaisyaCd_Tana locks and unlocks the other code boxes in the same way.
    ''' </summary>
    Public WithEvents txtKenpinYmd_Tana As Ctl_GcColorDate
    Public WithEvents txtKenpinSur_Tana As Ctl_GcColorNum
    Public WithEvents txtSoukoCd_Tana As Ctl_GcCdBox
    Public WithEvents txtHinCd_Tana As Ctl_GcCdBox
    Public WithEvents txtKaisyaCd_Tana As Ctl_GcColorText
    Public WithEvents txtInpman_Tana As Ctl_GcCdBox
    Public WithEvents txtInpman As Ctl_GcCdBox
    ''' <summary>
    ''' Stocktaking entry panel, hidden together with the stocktaking buttons when updates are not
    ''' permitted.
    ''' </summary>
    Friend WithEvents pnlInput_Tana As System.Windows.Forms.Panel
    Friend WithEvents TabPage5 As System.Windows.Forms.TabPage
    ''' <summary>
    ''' Order grid. Its columns follow enmCol_Hattyu and its rows come straight from D21_HTU_HD.
    ''' </summary>
    Friend WithEvents spd_Hattyu As FarPoint.Win.Spread.FpSpread
    Friend WithEvents spd_Hattyu_sheet As FarPoint.Win.Spread.SheetView
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents lblLastCopy_Hattyu As System.Windows.Forms.Label
    Friend WithEvents btnDelete_Hattyu As System.Windows.Forms.Button
    Friend WithEvents btnRefresh_Hattyu As System.Windows.Forms.Button
    Friend WithEvents TabPage6 As System.Windows.Forms.TabPage
    ''' <summary>
    ''' Tracking grid. Its columns follow enmCol_Tuiseki and its rows come from H03_TUISEKI, the
    ''' table that the shipping and return confirmations insert into.
    ''' </summary>
    Friend WithEvents spd_Tuiseki As FarPoint.Win.Spread.FpSpread
    Friend WithEvents spd_Tuiseki_sheet As FarPoint.Win.Spread.SheetView
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents btnDelete_Tuiseki As System.Windows.Forms.Button
    Friend WithEvents btnRefresh_Tuiseki As System.Windows.Forms.Button

#Region "コンストラクタ"

    ''' <summary>
    ''' Connection to the temporary handheld database, used by every handler on the form. It is
    ''' assigned only in InitControl, so it stays Nothing if that method throws before the
    ''' assignment.
    ''' </summary>
    Private m_cnnTempDB_Sub As Com01 'DB分ける対応

#End Region

#Region "Publicメンバー"
    '***** 各モジュールからのデータ更新チェック *****
    Public m_Kyoka_DataUpdate As Boolean          ' データー更新可能チェック
#End Region

    'フォームがコンポーネントをクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Designer-owned components are released only on explicit disposal. The Finally makes sure
        ' the base Form is disposed even if that step throws.
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class

Partial Public Class FRM_F34_002
    Inherits System.Windows.Forms.Form

    '*******************************************************************************
    '　機能：　画面起動
    '　引数：  なし
    '　戻値：　なし
    '*******************************************************************************
    Public Sub New()

        ' この呼び出しはデザイナーで必要です。
        InitializeComponent()
        ' ErrMsg serves as the failure flag. InitControl fills it through its ByRef parameter, and
        ' the Finally shows it and marks the form aborted whenever it is not empty.
        Dim ErrMsg As String = ""

        Try
            Call SetShortcuts(Me, GcShortcut1, Nothing, True)

            '変数の初期化
            InitControl(ErrMsg)

        Catch ex As Exception
            ' GetFrame(0) is the frame of the running method. The message therefore ends with this
            ' form's full type name and the method name, which reflection reports as .ctor for a
            ' constructor.
            Dim CurrentMethod As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        CurrentMethod.GetMethod.ReflectedType.ToString & vbCrLf & _
                        CurrentMethod.GetMethod.Name
        Finally
            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, "ハンディ連携処理", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' Abort lets a caller that checks DialogResult after construction see that setup
                ' failed. The form itself is not closed here.
                Me.DialogResult = DialogResult.Abort
            End If
        End Try
    End Sub
    '*******************************************************************************
    '　機能：　初期表示処理を行う
    '　引数：　なし
    '　戻値：　なし
    '*******************************************************************************
    Private Sub FRM_F34_002_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim ErrMsg As String = ""

        Try
            ' m_Kyoka_DataUpdate is a Boolean and so starts as False. A caller must set it to True
            ' after New and before the form loads, or every control that changes data is hidden
            ' and the form only displays rows.
            If m_Kyoka_DataUpdate = False Then
                btnKenpinOn.Visible = False
                btnDelete_Syukka.Visible = False
                lblDeleteMeg_Syukka.Visible = False

                ' Return tab: both the confirm and delete buttons and their two explanatory labels
                ' are hidden.
                btnKenpinOn_Henk.Visible = False
                btnDelete_Henk.Visible = False
                lblKenpinMsg_Henk.Visible = False
                lblDeleteMeg_Henk.Visible = False

                ' Receiving and stocktaking also hide their entry panels, because the inputs in
                ' those panels are only read by the add handlers.
                btnKenpinOn_Nyuka.Visible = False
                btnDelete_Nyuka.Visible = False
                pnlInput_Nyuka.Visible = False

                btnKenpinOn_Tana.Visible = False
                btnDelete_Tana.Visible = False
                pnlInput_Tana.Visible = False

                ' The order and tracking tabs have only delete buttons to hide.
                btnDelete_Hattyu.Visible = False
                btnDelete_Tuiseki.Visible = False
            End If

        Catch ex As Exception
            Dim CurrentMethod As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        CurrentMethod.GetMethod.ReflectedType.ToString & vbCrLf & _
                        CurrentMethod.GetMethod.Name
        Finally
            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, "ハンディ連携処理", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    '*******************************************************************************
    '　概　要： キーの押下げ処理を行う
    '*******************************************************************************
    Private Sub FRM_F34_002_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' Returns without acting when CtlDef.GetCustomControlIsDroppedDown reports True for the
        ' active control, or while the form is disabled. In those states Escape does not close the
        ' form.
        If CtlDef.GetCustomControlIsDroppedDown(Me.ActiveControl) = True Then Exit Sub
        If Not Me.Enabled Then Exit Sub
        Select Case e.KeyCode
            Case Keys.Escape
                ' The key is marked handled before the close request, so it is not processed
                ' further.
                e.Handled = True
                btnCancel_Click(Nothing, Nothing)
        End Select
    End Sub

    '*******************************************************************************
    '　機能：　画面を閉じる
    '　引数：  Sender    : イベントの発生元
    '　戻値：  なし
    '*******************************************************************************
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' This method has no Handles clause. In this code it is reached only through the Escape
        ' branch of the KeyDown handler.
        Me.Close()
    End Sub

    '*******************************************************************************
    '　機能：　数値項目をSQL用の数値表記に変換する
    '　引数：　value     : 数値の文字列
    '　戻値：　SQL用の数値表記
    '*******************************************************************************
    Private Function ToSqlNumber(ByVal value As String) As String
        ' Parses the text with the current culture's number rules (sign, group separators and
        ' decimals allowed) and writes it back with the invariant culture. SQL therefore always
        ' gets '.' as the decimal point and no separators: '1,234' becomes '1234' where ',' groups
        ' digits, and '12.50' stays '12.50'. Empty or non-numeric text throws FormatException,
        ' which each caller's Catch turns into a message box.
        Return Decimal.Parse(value.Trim, System.Globalization.NumberStyles.Number, System.Globalization.CultureInfo.CurrentCulture).ToString(System.Globalization.CultureInfo.InvariantCulture)
    End Function

    '*******************************************************************************
    '　機能：　変数の初期化
    '　引数：　PO_ErrMsg     : エラーメッセージ(OUT)
    '　戻値：　0:正常　それ以外：異常
    '*******************************************************************************
    Private Function InitControl(ByRef PO_ErrMsg As String) As Integer
        ' -255 remains the result if any step fails or throws; only reaching the end sets 0. The
        ' constructor ignores this value and checks PO_ErrMsg instead.
        InitControl = -255
        Try
            '-----一時DBのコネクションを取得
            m_cnnTempDB_Sub = New Com01

            ' Connection settings come from HandyDB.udl in the gstrRegDirNm folder. When
            ' SetConnectionString returns a negative value, Com01's own ErrorMessage is passed out
            ' and the grids are left unconfigured.
            If m_cnnTempDB_Sub.SetConnectionString("", gstrRegDirNm & "\HandyDB.udl") < 0 Then
                PO_ErrMsg = m_cnnTempDB_Sub.ErrorMessage
                Exit Function
            End If

            m_cnnTempDB_Sub.m_logDir = gstrMyLogDirNm
            ' Database errors are logged to one file per month, named HandyDBErr_ plus a six-digit
            ' year-and-month stamp. The stamp uses the invariant format, so its digits do not
            ' depend on the user's calendar setting.
            m_cnnTempDB_Sub.m_logFileNm = "HandyDBErr_" & Today.ToString("yyyyMM", System.Globalization.DateTimeFormatInfo.InvariantInfo) & ".log"

            'スプレッドの設定
            spd_Syukka_Sheet.RowCount = 0
            ' All six grids get the same setup: tab strip on top, the shared focus-indicator and
            ' input-map helpers, resizable columns but fixed rows, no row header, and
            ' ExtendedSelect. ExtendedSelect allows several separate row ranges at once, which is
            ' why the update and delete handlers loop over every range that GetSelections returns.
            spd_Syukka.TabStripPlacement = FarPoint.Win.Spread.TabStripPlacement.Top
            SetFocusIndicator(spd_Syukka)
            ChangeInputmap(spd_Syukka)
            spd_Syukka_Sheet.Columns.Default.Resizable = True
            spd_Syukka_Sheet.Rows.Default.Resizable = False
            spd_Syukka_Sheet.OperationMode = FarPoint.Win.Spread.OperationMode.ExtendedSelect
            spd_Syukka_Sheet.RowHeader.Visible = False

            'スプレッドの設定
            spd_Henk_sheet.RowCount = 0
            spd_Henk.TabStripPlacement = FarPoint.Win.Spread.TabStripPlacement.Top
            SetFocusIndicator(spd_Henk)
            ChangeInputmap(spd_Henk)
            spd_Henk_sheet.Columns.Default.Resizable = True
            spd_Henk_sheet.Rows.Default.Resizable = False
            spd_Henk_sheet.OperationMode = FarPoint.Win.Spread.OperationMode.ExtendedSelect
            spd_Henk_sheet.RowHeader.Visible = False

            '入荷
            spd_Nyuka_sheet.RowCount = 0
            spd_Nyuka.TabStripPlacement = FarPoint.Win.Spread.TabStripPlacement.Top
            SetFocusIndicator(spd_Nyuka)
            ChangeInputmap(spd_Nyuka)
            spd_Nyuka_sheet.Columns.Default.Resizable = True
            spd_Nyuka_sheet.Rows.Default.Resizable = False
            spd_Nyuka_sheet.OperationMode = FarPoint.Win.Spread.OperationMode.ExtendedSelect
            spd_Nyuka_sheet.RowHeader.Visible = False
            pnlInput_Nyuka.Text = ""
            ' Runs the company-code handler once, so the dependent code boxes start out cleared
            ' and read-only while the company code is empty.
            txtKaisyaCd_TextChanged(Nothing, Nothing)

            '棚卸
            spd_Tana_sheet.RowCount = 0
            spd_Tana.TabStripPlacement = FarPoint.Win.Spread.TabStripPlacement.Top
            SetFocusIndicator(spd_Tana)
            ChangeInputmap(spd_Tana)
            spd_Tana_sheet.Columns.Default.Resizable = True
            spd_Tana_sheet.Rows.Default.Resizable = False
            spd_Tana_sheet.OperationMode = FarPoint.Win.Spread.OperationMode.ExtendedSelect
            spd_Tana_sheet.RowHeader.Visible = False
            lblInputInfo_Tana.Text = ""
            ' The stocktaking hint label starts blank, and the same read-only gating is applied to
            ' its code boxes.
            txtKaisyaCd_Tana_TextChanged(Nothing, Nothing)

            '発注
            spd_Hattyu_sheet.RowCount = 0
            spd_Hattyu.TabStripPlacement = FarPoint.Win.Spread.TabStripPlacement.Top
            SetFocusIndicator(spd_Hattyu)
            ChangeInputmap(spd_Hattyu)
            spd_Hattyu_sheet.Columns.Default.Resizable = True
            spd_Hattyu_sheet.Rows.Default.Resizable = False
            spd_Hattyu_sheet.OperationMode = FarPoint.Win.Spread.OperationMode.ExtendedSelect
            spd_Hattyu_sheet.RowHeader.Visible = False
            ' Blanks the order tab's label; no other code in this form writes to it.
            lblLastCopy_Hattyu.Text = ""

            '追跡
            spd_Tuiseki_sheet.RowCount = 0
            spd_Tuiseki.TabStripPlacement = FarPoint.Win.Spread.TabStripPlacement.Top
            SetFocusIndicator(spd_Tuiseki)
            ChangeInputmap(spd_Tuiseki)
            spd_Tuiseki_sheet.Columns.Default.Resizable = True
            spd_Tuiseki_sheet.Rows.Default.Resizable = False
            spd_Tuiseki_sheet.OperationMode = FarPoint.Win.Spread.OperationMode.ExtendedSelect
            spd_Tuiseki_sheet.RowHeader.Visible = False

            ' Reached only when every step above completed without an error return or exception.
            InitControl = 0
        Catch ex As Exception
            Dim CurrentMethod As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        CurrentMethod.GetMethod.ReflectedType.ToString & vbCrLf & _
                        CurrentMethod.GetMethod.Name
        End Try
    End Function

    '*******************************************************************************
    '　機能：　画面表示情報の検索条件をセット
    '　引数：　PO_ErrMsg     : エラーメッセージ(OUT)
    '　戻値：　0:正常　それ以外：異常
    '*******************************************************************************
    Private Function SetJoken(ByRef PO_ErrMsg As String) As Integer
        ' Same result convention as InitControl: -255 unless the end of the Try block is reached,
        ' then 0.
        SetJoken = -255
        Try

            SetJoken = 0
        Catch ex As Exception
            Dim CurrentMethod As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        CurrentMethod.GetMethod.ReflectedType.ToString & vbCrLf & _
                        CurrentMethod.GetMethod.Name
        End Try
    End Function

    '*******************************************************************************
    '　機能：　出荷検品データの再表示
    '　引数：　Sender    : イベントの発生元
    '　戻値：　なし
    '*******************************************************************************
    Private Sub btnRefresh_Syukka_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRefresh_Syukka.Click
        Dim strSQL As New System.Text.StringBuilder
        Dim ds As DataSet = Nothing
        Dim drdr As DataRow = Nothing
        Dim lngRowCNT As Integer
        Dim ErrMsg As String = ""

        Try
            strSQL.Length = 0
            ' Reads every row of H01_SYUKKA with no filter. The sort by company, data number and
            ' detail sequence fixes the order of the grid rows.
            strSQL.AppendLine("SELECT * FROM H01_SYUKKA ")
            strSQL.AppendLine("ORDER BY ")
            strSQL.AppendLine(" KAISYA_CD, DATA_NO, MEI_SEQ  ")

            '-----SQLの設定(一時DB_SUB)
            ds = New DataSet

            ' ExecuteAdapter fills ds and returns a negative value on failure. Exit Sub still runs
            ' the Finally, which disposes ds and shows the message.
            If m_cnnTempDB_Sub.ExecuteAdapter(strSQL.ToString, ds, "") < 0 Then
                ErrMsg = "一時DBのハンディ出荷検品データの読み込みに失敗しました。"
                Exit Sub
            End If

            ' The grid is emptied before the row-count check, so an empty table leaves an empty
            ' grid rather than stale rows.
            spd_Syukka_Sheet.RowCount = 0

            If ds.Tables(0).Rows.Count = 0 Then
                Exit Sub
            End If

            ' The sheet is sized once to the row count, so the loop can write rows 0 to Count-1
            ' directly.
            spd_Syukka_Sheet.RowCount = ds.Tables(0).Rows.Count

            For lngRowCNT = 0 To ds.Tables(0).Rows.Count - 1
                drdr = ds.Tables(0).Rows(lngRowCNT)

                ' CStr throws on a DBNull value, so a NULL in any column stops the fill at that
                ' row. Rows already written stay in the grid, and the Catch reports this method's
                ' name.
                spd_Syukka_Sheet.Cells(lngRowCNT, enmCol_Syukka.KenpinSumiFl).Text = CStr(drdr("KENPIN_SUMI_FL")).Trim
                spd_Syukka_Sheet.Cells(lngRowCNT, enmCol_Syukka.HaitYmd).Text = Com06_DayFmt(CStr(drdr("HAIT_YMD")).Trim)
                spd_Syukka_Sheet.Cells(lngRowCNT, enmCol_Syukka.DenNo).Text = CStr(drdr("DEN_NO")).Trim
                spd_Syukka_Sheet.Cells(lngRowCNT, enmCol_Syukka.TokskCd).Text = CStr(drdr("TOKSK_CD")).Trim
                spd_Syukka_Sheet.Cells(lngRowCNT, enmCol_Syukka.TokskNm1).Text = CStr(drdr("TOKSK_NM1")).Trim
                spd_Syukka_Sheet.Cells(lngRowCNT, enmCol_Syukka.TokskNm2).Text = CStr(drdr("TOKSK_NM2")).Trim
                spd_Syukka_Sheet.Cells(lngRowCNT, enmCol_Syukka.LineNo).Text = CStr(drdr("LINE_NO")).Trim
                spd_Syukka_Sheet.Cells(lngRowCNT, enmCol_Syukka.HinCd).Text = CStr(drdr("HIN_CD")).Trim
                spd_Syukka_Sheet.Cells(lngRowCNT, enmCol_Syukka.HinNm).Text = CStr(drdr("HIN_NM1")).Trim
                spd_Syukka_Sheet.Cells(lngRowCNT, enmCol_Syukka.Kikaku).Text = CStr(drdr("KIKAKU")).Trim
                ' CInt rounds to the nearest whole number, with halves going to the even
                ' neighbour: 2.5 shows as 2 and 3.5 as 4. The confirmation handler reads this
                ' displayed number back as the count of tracking codes it expects.
                spd_Syukka_Sheet.Cells(lngRowCNT, enmCol_Syukka.Sur).Text = CStr(CInt(drdr("SUR")))
                spd_Syukka_Sheet.Cells(lngRowCNT, enmCol_Syukka.SoukoRm).Text = CStr(drdr("SOUKO_RM")).Trim
                ' DATA_NO, TUISEKI_FL, KAISYA_CD and MEI_SEQ are kept in the grid because the
                ' confirm and delete handlers read them back as keys and flags.
                spd_Syukka_Sheet.Cells(lngRowCNT, enmCol_Syukka.DataNo).Text = CStr(drdr("DATA_NO")).Trim
                spd_Syukka_Sheet.Cells(lngRowCNT, enmCol_Syukka.DenYmd).Text = Com06_DayFmt(CStr(drdr("DEN_YMD")).Trim)
                spd_Syukka_Sheet.Cells(lngRowCNT, enmCol_Syukka.TuisekiFl).Text = CStr(drdr("TUISEKI_FL")).Trim
                spd_Syukka_Sheet.Cells(lngRowCNT, enmCol_Syukka.KaisyaCd).Text = CStr(drdr("KAISYA_CD")).Trim
                spd_Syukka_Sheet.Cells(lngRowCNT, enmCol_Syukka.MeiSeq).Text = CStr(drdr("MEI_SEQ")).Trim
            Next

            ' Activates the first cell and moves focus back to the clicked button, the same step
            ' the other refresh handlers take.
            spd_Syukka_Sheet.SetActiveCell(0, 0)
            Me.ActiveControl = CType(sender, Control)

        Catch ex As Exception
            Dim CurrentMethod As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        CurrentMethod.GetMethod.ReflectedType.ToString & vbCrLf & _
                        CurrentMethod.GetMethod.Name
        Finally
            'データセットの破棄
            If Not ds Is Nothing Then
                ' Any exception from Dispose is swallowed so that it cannot stop the pending
                ' message from being shown.
                Try
                    ds.Dispose()
                Catch ex As Exception
                End Try
            End If

            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, "ハンディ連携処理", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    '*******************************************************************************
    '　機能：　出荷検品データの検品済フラグをONにする
    '　引数：　Sender    : イベントの発生元
    '　戻値：　なし
    '*******************************************************************************
    Private Sub btnKenpinOn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnKenpinOn.Click
        Dim strSQL As New System.Text.StringBuilder
        Dim SelectedList() As FarPoint.Win.Spread.Model.CellRange
        Dim lngSelCnt As Integer                 '選択範囲ループカウンタ
        Dim lngRowCnt As Integer                 '選択範囲内の行カウンタ
        Dim lngCurrentRow As Integer             '現在の行
        Dim ErrMsg As String = ""
        Dim strAns() As String
        Dim i As Integer

        Dim strDataNo As String
        Dim strLineNo As String
        Dim strHinName As String
        Dim strMeiSeq As String
        Dim strKaisyaCd As String
        Dim decSur As Decimal

        Try
            ''行が追加可能な場合は選択範囲を取得
            SelectedList = spd_Syukka_Sheet.GetSelections
            ' No selected range means there is nothing to update, and no prompt is shown.
            If SelectedList.Length = 0 Then Exit Sub

            ' Button2 (No) is the default, so pressing Enter on this prompt cancels the update.
            If MessageBox.Show("出荷検品ﾃﾞｰﾀを更新してよろしいですか？", "ハンディ連携処理", _
                        MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then

                '選択した行の数だけループする
                For lngSelCnt = 0 To SelectedList.Length - 1
                    For lngRowCnt = 0 To SelectedList(lngSelCnt).RowCount - 1
                        ' Each range contributes RowCount consecutive rows starting at its Row.
                        ' For example, a range with Row 4 and RowCount 3 yields rows 4, 5 and 6.
                        lngCurrentRow = SelectedList(lngSelCnt).Row + lngRowCnt

                        ' Every value comes from the grid text, not from the database, so the grid
                        ' must still hold the rows last loaded by the refresh.
                        strDataNo = spd_Syukka_Sheet.Cells(lngCurrentRow, enmCol_Syukka.DataNo).Text      '売上ﾃﾞｰﾀ№
                        strLineNo = spd_Syukka_Sheet.Cells(lngCurrentRow, enmCol_Syukka.LineNo).Text       '行№
                        strHinName = spd_Syukka_Sheet.Cells(lngCurrentRow, enmCol_Syukka.HinNm).Text      '品名
                        strMeiSeq = spd_Syukka_Sheet.Cells(lngCurrentRow, enmCol_Syukka.MeiSeq).Text      '明細ｼｰｹﾝｽ№
                        strKaisyaCd = spd_Syukka_Sheet.Cells(lngCurrentRow, enmCol_Syukka.KaisyaCd).Text    '会社ｺｰﾄﾞ
                        ' The displayed whole-number quantity sets how many tracking codes must be
                        ' entered for this row.
                        decSur = CDec(spd_Syukka_Sheet.Cells(lngCurrentRow, enmCol_Syukka.Sur).Text)   '数量

                        ' Only rows whose tracking flag is 1 ask for codes. CInt throws on an
                        ' empty flag cell, and the Catch reports that.
                        If CInt(spd_Syukka_Sheet.Cells(lngCurrentRow, enmCol_Syukka.TuisekiFl).Text) = 1 Then    '追跡ﾌﾗｸﾞがON

                            '追跡番号の入力をお願いする
                            strAns = InputBox("データNo＝" & strDataNo & "、行No＝" & strLineNo & "、品名＝" & strHinName & vbCrLf & _
                                            "の追跡番号をカンマ区切りで" & CStr(decSur) & "個入力してください", "追跡番号指定").Split(","c)
                            ' The reply is split on commas and must yield exactly as many pieces
                            ' as the quantity. For quantity 3, 'A,B,C' passes but 'A,B' stops the
                            ' whole run. An empty reply, which is also what Cancel returns, still
                            ' splits into one empty piece. Statements already run for earlier rows
                            ' are not undone here.
                            If strAns.Length <> decSur Then
                                ErrMsg = "指定された追跡番号が出荷数と一致しないため更新処理を中止しました"
                                Exit Sub
                            End If

                            '一時DBに追跡データをインサートする
                            For i = 0 To strAns.Length - 1
                                ' One INSERT is run per code, with SYORI_FL 0, while the return
                                ' handler writes 1. That flag is how the tracking table tells the
                                ' two sources apart. Codes are stored as typed, without trimming.
                                strSQL.Length = 0
                                strSQL.AppendLine("INSERT INTO H03_TUISEKI (KAISYA_CD,SYORI_FL,DATA_NO,MEI_SEQ,TUISEKI_CD) ")
                                ' Text values have each ' doubled so they stay inside the SQL
                                ' quotes: A'B is sent as 'A''B'. Numeric keys go through
                                ' ToSqlNumber, which throws if a key cell is empty.
                                strSQL.AppendLine("VALUES ('" & strKaisyaCd.Replace("'", "''") & "', 0, " & ToSqlNumber(strDataNo) & ", " & ToSqlNumber(strMeiSeq) & ",'" & strAns(i).Replace("'", "''") & "'); ")
                                '-----SQL実行(一時DB_SUB)
                                If m_cnnTempDB_Sub.RunSql(strSQL.ToString, 0) < 0 Then
                                    ErrMsg = "一時DBの追跡番号データへの追加に失敗しました。(売上データNo=" & strDataNo & "、行No=" & strLineNo & "、追跡番号=" & strAns(i) & "、会社ｺｰﾄﾞ=" & strKaisyaCd & ")"
                                    Exit Sub
                                End If
                            Next
                        End If

                        ' The flag update runs after this row's tracking inserts, so a failed
                        ' insert leaves the row unflagged. The key is DATA_NO, MEI_SEQ and
                        ' KAISYA_CD; LINE_NO appears only in the error messages.
                        strSQL.Length = 0
                        strSQL.AppendLine("UPDATE H01_SYUKKA SET ")
                        strSQL.AppendLine(" KENPIN_SUMI_FL = 1 ")
                        strSQL.AppendLine("WHERE ")
                        strSQL.AppendLine(" DATA_NO = " & ToSqlNumber(strDataNo) & " AND ")
                        strSQL.AppendLine(" MEI_SEQ = " & ToSqlNumber(strMeiSeq) & " AND ")
                        strSQL.AppendLine(" KAISYA_CD = '" & strKaisyaCd.Replace("'", "''") & "' ")

                        '-----SQL実行(一時DB_SUB)
                        If m_cnnTempDB_Sub.RunSql(strSQL.ToString, 0) < 0 Then
                            ErrMsg = "一時DBのハンディ出荷検品データの検品済みﾌﾗｸﾞ更新に失敗しました。(売上データNo=" & strDataNo & "、行No=" & strLineNo & "、会社ｺｰﾄﾞ=" & strKaisyaCd & ")"
                            Exit Sub
                        End If
                    Next
                Next

                ' The sheet is emptied only after every selected row has gone through. On an early
                ' exit the rows stay on screen, and after success the user must refresh to see the
                ' new flags.
                spd_Syukka_Sheet.RowCount = 0
            End If

        Catch ex As Exception
            Dim CurrentMethod As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            ' An exception on any row stops the loop at that row. Causes include an empty numeric
            ' cell in ToSqlNumber or a non-numeric quantity in CDec. The message names this
            ' method.
            ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        CurrentMethod.GetMethod.ReflectedType.ToString & vbCrLf & _
                        CurrentMethod.GetMethod.Name
        Finally
            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, "ハンディ連携処理", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    '*******************************************************************************
    '　機能：　出荷検品データの削除
    '　引数：　Sender    : イベントの発生元
    '　戻値：　なし
    '*******************************************************************************
    Private Sub btnDelete_Syukka_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete_Syukka.Click
        Dim strSQL As New System.Text.StringBuilder
        Dim SelectedList() As FarPoint.Win.Spread.Model.CellRange
        Dim lngSelCnt As Integer                 '選択範囲ループカウンタ
        Dim lngRowCnt As Integer                 '選択範囲内の行カウンタ
        Dim lngCurrentRow As Integer             '現在の行
        Dim ErrMsg As String = ""

        Dim strDataNo As String
        Dim strLineNo As String
        Dim strKaisyaCd As String

        Try
            ''行が追加可能な場合は選択範囲を取得
            SelectedList = spd_Syukka_Sheet.GetSelections

            ' Nothing selected ends the handler before any prompt.
            If SelectedList.Length = 0 Then Exit Sub

            If MessageBox.Show("選択中の出荷検品ﾃﾞｰﾀを削除してよろしいですか？", "ハンディ連携処理", _
                        MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then

                '選択した行の数だけループする
                For lngSelCnt = 0 To SelectedList.Length - 1
                    For lngRowCnt = 0 To SelectedList(lngSelCnt).RowCount - 1
                        lngCurrentRow = SelectedList(lngSelCnt).Row + lngRowCnt

                        strDataNo = spd_Syukka_Sheet.Cells(lngCurrentRow, enmCol_Syukka.DataNo).Text      '売上データNo
                        strLineNo = spd_Syukka_Sheet.Cells(lngCurrentRow, enmCol_Syukka.LineNo).Text       '行№
                        strKaisyaCd = spd_Syukka_Sheet.Cells(lngCurrentRow, enmCol_Syukka.KaisyaCd).Text    '会社ｺｰﾄﾞ

                        strSQL.Length = 0
                        strSQL.AppendLine("DELETE FROM H01_SYUKKA ")
                        strSQL.AppendLine("WHERE ")
                        ' KENPIN_SUMI_FL <> 1 keeps rows that are already confirmed, so deleting a
                        ' selection that contains them removes only the unconfirmed ones. This
                        ' delete keys on LINE_NO rather than MEI_SEQ, so every row sharing the
                        ' data number, line number and company is matched.
                        strSQL.AppendLine(" KENPIN_SUMI_FL <> 1  AND ")
                        strSQL.AppendLine(" DATA_NO = " & ToSqlNumber(strDataNo) & " AND ")
                        strSQL.AppendLine(" LINE_NO = " & ToSqlNumber(strLineNo) & " AND ")
                        strSQL.AppendLine(" KAISYA_CD = '" & strKaisyaCd.Replace("'", "''") & "' ")

                        '-----SQL実行(一時DB_SUB)
                        If m_cnnTempDB_Sub.RunSql(strSQL.ToString, 0) < 0 Then
                            ErrMsg = "一時DBのハンディ出荷検品データの削除に失敗しました。(売上データNo=" & strDataNo & "、行No=" & strLineNo & "、会社ｺｰﾄﾞ=" & strKaisyaCd & ")"
                            Exit Sub
                        End If
                    Next
                Next

                ' The sheet is emptied on success, as after confirmation, so a refresh shows what
                ' remains.
                spd_Syukka_Sheet.RowCount = 0
            End If

        Catch ex As Exception
            Dim CurrentMethod As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        CurrentMethod.GetMethod.ReflectedType.ToString & vbCrLf & _
                        CurrentMethod.GetMethod.Name
        Finally
            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, "ハンディ連携処理", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

End Class

Partial Public Class FRM_F34_002
    Inherits System.Windows.Forms.Form

    '一時DB接続クラス

    Private Sub btnRefresh_Henk_Click(sender As System.Object, e As System.EventArgs) Handles btnRefresh_Henk.Click
        Dim sql As New System.Text.StringBuilder()
        Dim dts As System.Data.DataSet = Nothing
        Dim sErMsg As String = ""

        Try
            sql.Length = 0
            ' Reads all return rows, ordered by company, data number and detail sequence.
            sql.AppendLine("SELECT * FROM H02_HENKYAK ")
            sql.AppendLine("ORDER BY ")
            sql.AppendLine(" KAISYA_CD, DATA_NO ASC , MEI_SEQ  ")

            dts = New System.Data.DataSet()
            If m_cnnTempDB_Sub.ExecuteAdapter(sql.ToString, dts, "") < 0 Then
                sErMsg = "一時DBのハンディ返却検品データの読み込みに失敗しました。"
                ' Exit Try jumps to the Finally, which disposes the DataSet and shows the message.
                Exit Try
            End If

            spd_Henk_sheet.RowCount = 0
            If dts.Tables(0).Rows.Count = 0 Then
                Exit Try
            End If

            spd_Henk_sheet.RowCount = dts.Tables(0).Rows.Count


            For i As Integer = 0 To dts.Tables(0).Rows.Count - 1
                Dim dr As System.Data.DataRow = dts.Tables(0).Rows(i)

                ' KENPIN_SUR and ZAN_SUR are rounded by CInt. The displayed ZAN_SUR is the upper
                ' limit that the return confirmation checks the entered count against.
                spd_Henk_sheet.Cells(i, enmCol_Henk.kenpinSur).Text = CStr(CInt(dr("KENPIN_SUR")))
                spd_Henk_sheet.Cells(i, enmCol_Henk.kenpinYmd).Text = Com06.Com06_DayFmt(CStr(dr("KENPIN_YMD")).Trim)
                spd_Henk_sheet.Cells(i, enmCol_Henk.ZanSur).Text = CStr(CInt(dr("ZAN_SUR")))
                ' TUISEKI_CD_CSV is copied without Trim, unlike the text columns around it.
                spd_Henk_sheet.Cells(i, enmCol_Henk.TuisekiCdCSV).Text = CStr(dr("TUISEKI_CD_CSV"))
                spd_Henk_sheet.Cells(i, enmCol_Henk.HaitYmd).Text = Com06.Com06_DayFmt(CStr(dr("HAIT_YMD")).Trim)
                spd_Henk_sheet.Cells(i, enmCol_Henk.DenNo).Text = CStr(dr("DEN_NO")).Trim
                spd_Henk_sheet.Cells(i, enmCol_Henk.TokskCd).Text = CStr(dr("TOKSK_CD")).Trim
                spd_Henk_sheet.Cells(i, enmCol_Henk.TokskNm1).Text = CStr(dr("TOKSK_NM1")).Trim
                spd_Henk_sheet.Cells(i, enmCol_Henk.TokskNm2).Text = CStr(dr("TOKSK_NM2")).Trim
                spd_Henk_sheet.Cells(i, enmCol_Henk.LineNo).Text = CStr(dr("LINE_NO")).Trim
                spd_Henk_sheet.Cells(i, enmCol_Henk.HinCd).Text = CStr(dr("HIN_CD")).Trim
                spd_Henk_sheet.Cells(i, enmCol_Henk.HinNm).Text = CStr(dr("HIN_NM1")).Trim
                spd_Henk_sheet.Cells(i, enmCol_Henk.Kikaku).Text = CStr(dr("KIKAKU")).Trim
                spd_Henk_sheet.Cells(i, enmCol_Henk.SoukoRm).Text = CStr(dr("SOUKO_RM")).Trim
                spd_Henk_sheet.Cells(i, enmCol_Henk.DataNo).Text = CStr(dr("DATA_NO")).Trim
                spd_Henk_sheet.Cells(i, enmCol_Henk.DenYmd).Text = Com06.Com06_DayFmt(CStr(dr("DEN_YMD")).Trim)
                spd_Henk_sheet.Cells(i, enmCol_Henk.TuisekiFl).Text = CStr(dr("TUISEKI_FL")).Trim
                spd_Henk_sheet.Cells(i, enmCol_Henk.KaisyaCd).Text = CStr(dr("KAISYA_CD")).Trim
                spd_Henk_sheet.Cells(i, enmCol_Henk.MeiSeq).Text = CStr(dr("MEI_SEQ")).Trim
            Next

            spd_Henk_sheet.SetActiveCell(0, 0)
            ' Same focus step as the other refresh handlers: first cell active, then focus back to
            ' the clicked button.
            Me.ActiveControl = CType(sender, Control)

        Catch ex As System.Exception
            Dim st As System.Diagnostics.StackFrame = (New System.Diagnostics.StackTrace).GetFrame(0)
            sErMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        Finally
            '後処理
            If Not dts Is Nothing Then
                Try
                    dts.Dispose()
                Catch ex As Exception

                End Try
            End If

            'エラーメッセージ表示
            If sErMsg <> "" Then
                MessageBox.Show(sErMsg, "ハンディ連携処理", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    Private Sub btnKenpinOn_Henk_Click(sender As System.Object, e As System.EventArgs) Handles btnKenpinOn_Henk.Click
        Dim sql As New System.Text.StringBuilder()
        Dim sErMsg As String = ""

        Try
            ' The ranges array is used here only to locate a row; the loops below read only
            ' ranges(0).
            Dim ranges() As FarPoint.Win.Spread.Model.CellRange = spd_Henk_sheet.GetSelections
            If ranges.Length = 0 Then
                Exit Try
            End If

            If MessageBox.Show("返却検品ﾃﾞｰﾀを更新してよろしいですか？", "ハンディ連携処理", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) <> Windows.Forms.DialogResult.Yes Then
                Exit Try
            End If

            ' Both loops run from 0 to 0, so exactly one row is processed: the top row of the
            ' first selected range, whatever else is selected.
            For ranID As Integer = 0 To 0
                For r As Integer = 0 To 0
                    Dim l_Row = ranges(ranID).Row + r

                    Dim l_DATA_NO As String = spd_Henk_sheet.Cells(l_Row, enmCol_Henk.DataNo).Text
                    Dim l_LINE_NO As String = spd_Henk_sheet.Cells(l_Row, enmCol_Henk.LineNo).Text
                    Dim l_HIN_NM1 As String = spd_Henk_sheet.Cells(l_Row, enmCol_Henk.HinNm).Text
                    Dim l_MEI_SEQ As String = spd_Henk_sheet.Cells(l_Row, enmCol_Henk.MeiSeq).Text
                    Dim l_KAISYA_CD As String = spd_Henk_sheet.Cells(l_Row, enmCol_Henk.KaisyaCd).Text
                    Dim l_HAIT_YMD As String = spd_Henk_sheet.Cells(l_Row, enmCol_Henk.HaitYmd).Text
                    ' ZAN_SUR and HAIT_YMD are read as displayed text. HAIT_YMD is in the
                    ' Com06_DayFmt form written by the refresh.
                    Dim l_ZAN_SUR As String = spd_Henk_sheet.Cells(l_Row, enmCol_Henk.ZanSur).Text

                    ' An empty reply, including Cancel (which InputBox reports as an empty
                    ' string), ends the update before anything is written.
                    Dim l_HENKY_SUR As String = InputBox("返却数を入力してください", "追跡番号指定")

                    If l_HENKY_SUR.Trim = "" Then
                        sErMsg = "更新を中止します"
                        Exit Try
                    End If
                    ' IsNumeric accepts forms such as '2.5'. CInt then rounds that to 2 for the
                    ' checks against the remaining quantity and the tracking-code count, while
                    ' ToSqlNumber later writes 2.5 itself. CInt also throws if the ZAN_SUR cell is
                    ' empty.
                    If IsNumeric(l_HENKY_SUR) = False Then
                        sErMsg = "返却数を数値に変換できないため、更新を中止します"
                        Exit Try
                    End If
                    ' Equality is allowed: with 8 remaining, 8 passes and 9 stops the update.
                    If CInt(l_HENKY_SUR) > CInt(l_ZAN_SUR) Then
                        sErMsg = "返却数が返却残数を超えているため、更新を中止します"
                        Exit Try
                    End If

                    ' The prompt asks for an eight-digit year-month-day date. Com06_CheckYmd
                    ' signals rejected text with a negative result.
                    Dim l_HENKY_YMD As String = InputBox("返却日を入力してください（yyyymmdd形式）", "追跡番号指定")
                    If l_HENKY_YMD.Trim = "" Then
                        sErMsg = "更新を中止します"
                        Exit Try
                    End If
                    If Com06.Com06_CheckYmd(l_HENKY_YMD.Trim) < 0 Then
                        sErMsg = "日付として正しくないため、更新を中止します"
                        Exit Try
                    End If
                    ' This is a string comparison between the trimmed input and the grid's
                    ' displayed delivery date, not a date comparison.
                    If l_HENKY_YMD.Trim < l_HAIT_YMD Then
                        sErMsg = "返却日が配達日より前のため、更新を中止します"
                        Exit Try
                    End If

                    ' Tracking codes are asked for only when this row's flag is 1, and their count
                    ' must equal CInt of the return count.
                    If CInt(spd_Henk_sheet.Cells(l_Row, enmCol_Henk.TuisekiFl).Text) = 1 Then
                        Dim tuiseki() As String = InputBox("追跡番号をカンマ区切りで" & l_HENKY_SUR & "個入力してください", "追跡番号指定").Split(","c)
                        If tuiseki.Length <> CInt(l_HENKY_SUR) Then
                            sErMsg = "指定された追跡番号が返却数と一致しないため更新処理を中止しました"
                            Exit Try
                        End If

                        For t As Integer = 0 To tuiseki.Length - 1
                            sql.Length = 0
                            sql.AppendLine("INSERT INTO H03_TUISEKI (KAISYA_CD,SYORI_FL,DATA_NO,MEI_SEQ,TUISEKI_CD) ")
                            ' SYORI_FL 1 marks these codes as entered through the return
                            ' confirmation. The quoting rules are the same as in the shipping
                            ' handler.
                            sql.AppendLine("VALUES (" & "'" & l_KAISYA_CD.Replace("'", "''") & "', 1, " & ToSqlNumber(l_DATA_NO) & ", " & ToSqlNumber(l_MEI_SEQ) & ",'" & tuiseki(t).Replace("'", "''") & "'); ")

                            If m_cnnTempDB_Sub.RunSql(sql.ToString, 0) < 0 Then
                                sErMsg = "一時DBの追跡番号データへの追加に失敗しました。(売上データNo=" & l_DATA_NO & "、行No=" & l_LINE_NO & "、追跡番号=" & tuiseki(t) & "、会社ｺｰﾄﾞ=" & l_KAISYA_CD & ")"
                                Exit Try
                            End If
                        Next
                    End If

                    ' KENPIN_SUR and KENPIN_YMD are overwritten, not added to, so confirming the
                    ' same row again replaces the earlier count and date. The date is written as a
                    ' bare number through ToSqlNumber.
                    sql.Length = 0
                    sql.AppendLine("UPDATE H02_HENKYAK SET ")
                    sql.AppendLine(" KENPIN_SUR = " & ToSqlNumber(l_HENKY_SUR) & ", ")
                    sql.AppendLine(" KENPIN_YMD = " & ToSqlNumber(l_HENKY_YMD) & " ")
                    sql.AppendLine("WHERE ")
                    sql.AppendLine(" DATA_NO = " & ToSqlNumber(l_DATA_NO) & " AND ")
                    sql.AppendLine(" MEI_SEQ = " & ToSqlNumber(l_MEI_SEQ) & " AND ")
                    sql.AppendLine(" KAISYA_CD = " & "'" & l_KAISYA_CD.Replace("'", "''") & "' ")

                    If m_cnnTempDB_Sub.RunSql(sql.ToString, 0) < 0 Then
                        sErMsg = "一時DBのハンディ返却検品データの更新に失敗しました。(売上データNo=" & l_DATA_NO & "、行No=" & l_LINE_NO & "、会社ｺｰﾄﾞ=" & l_KAISYA_CD & ")"
                        Exit Try
                    End If
                Next
            Next

            ' Emptied only when every statement succeeded; the user refreshes to see the new
            ' values.
            spd_Henk_sheet.RowCount = 0

        Catch ex As System.Exception
            Dim st As System.Diagnostics.StackFrame = (New System.Diagnostics.StackTrace).GetFrame(0)
            sErMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        Finally
            'エラーメッセージ表示
            If sErMsg <> "" Then
                MessageBox.Show(sErMsg, "ハンディ連携処理", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    Private Sub btnDelete_Henk_Click(sender As System.Object, e As System.EventArgs) Handles btnDelete_Henk.Click
        Dim sql As New System.Text.StringBuilder()
        Dim sErMsg As String = ""

        Try
            Dim ranges() As FarPoint.Win.Spread.Model.CellRange = spd_Henk_sheet.GetSelections
            If ranges.Length = 0 Then
                Exit Try
            End If

            If MessageBox.Show("選択中の返却検品ﾃﾞｰﾀを削除してよろしいですか？", "ハンディ連携処理", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) <> Windows.Forms.DialogResult.Yes Then
                Exit Try
            End If

            ' Unlike the return update, the delete processes every row of every selected range.
            For ranID As Integer = 0 To ranges.Length - 1
                For r As Integer = 0 To ranges(ranID).RowCount - 1
                    Dim l_Row = ranges(ranID).Row + r

                    Dim l_DATA_NO As String = spd_Henk_sheet.Cells(l_Row, enmCol_Henk.DataNo).Text
                    Dim l_LINE_NO As String = spd_Henk_sheet.Cells(l_Row, enmCol_Henk.LineNo).Text
                    Dim l_KAISYA_CD As String = spd_Henk_sheet.Cells(l_Row, enmCol_Henk.KaisyaCd).Text

                    sql.Length = 0
                    sql.AppendLine("DELETE FROM H02_HENKYAK ")
                    sql.AppendLine("WHERE ")
                    ' The key is DATA_NO, LINE_NO and KAISYA_CD, with no condition on KENPIN_SUR.
                    ' Rows that already have a return count are deleted too.
                    sql.AppendLine(" DATA_NO = " & ToSqlNumber(l_DATA_NO) & " AND ")
                    sql.AppendLine(" LINE_NO = " & ToSqlNumber(l_LINE_NO) & " AND ")
                    sql.AppendLine(" KAISYA_CD = " & "'" & l_KAISYA_CD.Replace("'", "''") & "' ")

                    If m_cnnTempDB_Sub.RunSql(sql.ToString, 0) < 0 Then
                        sErMsg = "一時DBのハンディ返却検品データの削除に失敗しました。(売上データNo=" & l_DATA_NO & "、行No=" & l_LINE_NO & "、会社ｺｰﾄﾞ=" & l_KAISYA_CD & ")"
                        Exit Try
                    End If
                Next
            Next

            spd_Henk_sheet.RowCount = 0

        Catch ex As System.Exception
            Dim st As System.Diagnostics.StackFrame = (New System.Diagnostics.StackTrace).GetFrame(0)
            sErMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        Finally
            'エラーメッセージ表示
            If sErMsg <> "" Then
                MessageBox.Show(sErMsg, "ハンディ連携処理", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    Private Sub btnRefresh_Nyuka_Click(sender As System.Object, e As System.EventArgs) Handles btnRefresh_Nyuka.Click
        Dim sql As New System.Text.StringBuilder()
        Dim dts As System.Data.DataSet = Nothing
        Dim sErMsg As String = ""

        Try
            sql.Length = 0
            sql.AppendLine("SELECT * FROM H04_NYUKA ")
            sql.AppendLine("ORDER BY ")
            ' AUTO_NO leads the sort, so rows appear in AUTO_NO order; the other keys matter only
            ' for equal AUTO_NO values.
            sql.AppendLine(" AUTO_NO, KAISYA_CD, SOUKO_CD, SIRSK_CD, KENPIN_YMD, HIN_CD")

            dts = New System.Data.DataSet()
            If m_cnnTempDB_Sub.ExecuteAdapter(sql.ToString, dts, "") < 0 Then
                sErMsg = "一時DBのハンディ入荷検品データの読み込みに失敗しました。"
                Exit Try
            End If

            spd_Nyuka_sheet.RowCount = 0
            If dts.Tables(0).Rows.Count = 0 Then
                Exit Try
            End If

            spd_Nyuka_sheet.RowCount = dts.Tables(0).Rows.Count


            For i As Integer = 0 To dts.Tables(0).Rows.Count - 1
                Dim dr As System.Data.DataRow = dts.Tables(0).Rows(i)

                ' AUTO_NO is kept in the first column because the delete handler uses it as the
                ' only key.
                spd_Nyuka_sheet.Cells(i, enmCol_Nyuka.AutoNo).Text = CStr(dr("AUTO_NO")).Trim
                spd_Nyuka_sheet.Cells(i, enmCol_Nyuka.KaisyaCd).Text = CStr(dr("KAISYA_CD")).Trim
                spd_Nyuka_sheet.Cells(i, enmCol_Nyuka.SoukoCd).Text = CStr(dr("SOUKO_CD")).Trim
                spd_Nyuka_sheet.Cells(i, enmCol_Nyuka.HdataNo).Text = CStr(dr("HDATA_NO")).Trim
                spd_Nyuka_sheet.Cells(i, enmCol_Nyuka.SirskCd).Text = CStr(dr("SIRSK_CD")).Trim
                spd_Nyuka_sheet.Cells(i, enmCol_Nyuka.kenpinYmd).Text = Com06.Com06_DayFmt(CStr(dr("KENPIN_YMD")).Trim)
                spd_Nyuka_sheet.Cells(i, enmCol_Nyuka.HinCd).Text = CStr(dr("HIN_CD")).Trim
                spd_Nyuka_sheet.Cells(i, enmCol_Nyuka.kenpinSur).Text = CStr(CInt(dr("KENPIN_SUR")))
                ' INPMAN and TRK_YMD are copied without Trim, and TRK_YMD goes into the column
                ' named TnkYmd.
                spd_Nyuka_sheet.Cells(i, enmCol_Nyuka.Inpman).Text = CStr(dr("INPMAN"))
                spd_Nyuka_sheet.Cells(i, enmCol_Nyuka.TnkYmd).Text = CStr(dr("TRK_YMD"))
            Next

            spd_Nyuka_sheet.SetActiveCell(0, 0)
            ' Focus returns to the clicked button after the first cell is activated.
            Me.ActiveControl = CType(sender, Control)

        Catch ex As System.Exception
            Dim st As System.Diagnostics.StackFrame = (New System.Diagnostics.StackTrace).GetFrame(0)
            sErMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        Finally
            '後処理
            If Not dts Is Nothing Then
                Try
                    dts.Dispose()
                Catch ex As Exception

                End Try
            End If

            'エラーメッセージ表示
            If sErMsg <> "" Then
                MessageBox.Show(sErMsg, "ハンディ連携処理", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    Private Sub btnKenpinOn_Nyuka_Click(sender As System.Object, e As System.EventArgs) Handles btnKenpinOn_Nyuka.Click
        Dim sql As New System.Text.StringBuilder()
        Dim sErMsg As String = ""

        Try
            ' Confirmation comes before validation here, so the user may answer Yes and only then
            ' be told that a field is missing.
            If MessageBox.Show("入荷検品ﾃﾞｰﾀに追加してよろしいですか？", "ハンディ連携処理", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) <> Windows.Forms.DialogResult.Yes Then
                Exit Try
            End If

            If (txtKaisyaCd.Text = "") Then
                sErMsg = "会社ｺｰﾄﾞを入力してください"
                Exit Try
            End If
            ' CdCheck runs on each code box just before its emptiness test, so whatever CdCheck
            ' does to the box's text is what the test sees.
            txtSoukoCd.CdCheck()
            If (txtSoukoCd.Text = "") Then
                sErMsg = "倉庫ｺｰﾄﾞを入力してください"
                Exit Try
            End If
            txtSirskCd.CdCheck()
            If (txtSirskCd.Text = "") Then
                sErMsg = "仕入先ｺｰﾄﾞを入力してください"
                Exit Try
            End If
            If (txtKenpinYmd.Text = "") Then
                sErMsg = "今回入荷日を入力してください"
                Exit Try
            End If
            txtHinCd.CdCheck()
            If (txtHinCd.Text = "") Then
                sErMsg = "商品ｺｰﾄﾞを入力してください"
                Exit Try
            End If
            ' Only quantities above zero are accepted.
            If txtKenpinSur.Value <= 0 Then
                sErMsg = "今回入荷数はプラスで入力してください"
                Exit Try
            End If
            txtInpman.CdCheck()
            If (txtInpman.Text = "") Then
                sErMsg = "検品担当者ｺｰﾄﾞを入力してください"
                Exit Try
            End If

            sql.Length = 0
            sql.AppendLine("INSERT INTO H04_NYUKA　")
            sql.AppendLine("(KAISYA_CD,SOUKO_CD,HDATA_NO,SIRSK_CD,KENPIN_YMD,HIN_CD,KENPIN_SUR,INPMAN) ")
            sql.AppendLine("VALUES ")
            sql.AppendLine("(" & "'" & txtKaisyaCd.Text.Replace("'", "''") & "', ")
            sql.AppendLine("'" & txtSoukoCd.Text.Replace("'", "''") & "', ")
            ' An empty order data number is stored as 0. Any other text goes through CInt, which
            ' throws on non-numeric input and rounds decimals: '12.5' becomes 12.
            sql.AppendLine(If(txtHdataNo.Text = "", 0, CInt(txtHdataNo.Text)) & ", ")
            sql.AppendLine("'" & txtSirskCd.Text.Replace("'", "''") & "', ")
            ' The date control's Text is stored as a quoted string, not converted with ToSqlNumber
            ' as the return date is.
            sql.AppendLine("'" & txtKenpinYmd.Text.Replace("'", "''") & "', ")
            sql.AppendLine("'" & txtHinCd.Text.Replace("'", "''") & "', ")
            sql.AppendLine(CStr(txtKenpinSur.Value) & ", ")
            sql.AppendLine("'" & txtInpman.Text.Replace("'", "''") & "') ")

            If m_cnnTempDB_Sub.RunSql(sql.ToString, 0) < 0 Then
                sErMsg = "一時DBの入荷検品データへの追加に失敗しました"
                Exit Try
            End If
            ' The fields are cleared only after a successful insert, so a failed insert leaves the
            ' entry on screen for correction.
            txtKaisyaCd.Text = ""
            txtSoukoCd.Text = ""
            txtHdataNo.Text = ""
            txtSirskCd.Text = ""
            txtKenpinYmd.Text = ""
            txtHinCd.Text = ""
            txtKenpinSur.Text = ""
            txtInpman.Text = ""
            ' The explicit call re-applies the locked, cleared state of the dependent code boxes
            ' now that the company code is empty.
            Call txtKaisyaCd_TextChanged(Nothing, Nothing)
            ' The grid is emptied, so the new row appears only after a refresh.
            spd_Nyuka_sheet.RowCount = 0


        Catch ex As System.Exception
            Dim st As System.Diagnostics.StackFrame = (New System.Diagnostics.StackTrace).GetFrame(0)
            sErMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        Finally
            'エラーメッセージ表示
            If sErMsg <> "" Then
                MessageBox.Show(sErMsg, "ハンディ連携処理", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    Private Sub btnDelete_Nyuka_Click(sender As System.Object, e As System.EventArgs) Handles btnDelete_Nyuka.Click
        Dim sql As New System.Text.StringBuilder()
        Dim sErMsg As String = ""

        Try
            Dim ranges() As FarPoint.Win.Spread.Model.CellRange = spd_Nyuka_sheet.GetSelections
            If ranges.Length = 0 Then
                Exit Try
            End If

            If MessageBox.Show("選択中の入荷検品ﾃﾞｰﾀを削除してよろしいですか？", "ハンディ連携処理", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) <> Windows.Forms.DialogResult.Yes Then
                Exit Try
            End If

            For ranID As Integer = 0 To ranges.Length - 1
                For r As Integer = 0 To ranges(ranID).RowCount - 1
                    Dim l_Row = ranges(ranID).Row + r

                    Dim l_AUTO_NO As String = spd_Nyuka_sheet.Cells(l_Row, enmCol_Nyuka.AutoNo).Text

                    sql.Length = 0
                    sql.AppendLine("DELETE FROM H04_NYUKA ")
                    sql.AppendLine("WHERE ")
                    ' AUTO_NO alone identifies the row, so one statement is run per selected row.
                    sql.AppendLine(" AUTO_NO = " & ToSqlNumber(l_AUTO_NO) & " ")

                    If m_cnnTempDB_Sub.RunSql(sql.ToString, 0) < 0 Then
                        sErMsg = "一時DBのハンディ入荷検品データの削除に失敗しました。(自動データNo=" & l_AUTO_NO & ")"
                        Exit Try
                    End If
                Next
            Next

            spd_Nyuka_sheet.RowCount = 0

        Catch ex As System.Exception
            Dim st As System.Diagnostics.StackFrame = (New System.Diagnostics.StackTrace).GetFrame(0)
            sErMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        Finally
            'エラーメッセージ表示
            If sErMsg <> "" Then
                MessageBox.Show(sErMsg, "ハンディ連携処理", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' One handler serves all eight receiving inputs. Select Case True runs the first branch whose
    ''' sender test holds and writes that field's hint into lblInputInfo.
    ''' </summary>
    Private Sub txtKaisyaCd_Enter(sender As Object, e As EventArgs) Handles txtKaisyaCd.Enter, txtSoukoCd.Enter, txtHdataNo.Enter, txtSirskCd.Enter, txtHinCd.Enter, txtKenpinSur.Enter, txtKenpinYmd.Enter, txtInpman.Enter
        'ステータスエリア
        Select Case True
            Case sender Is Me.txtKaisyaCd
                Me.lblInputInfo.Text = "会社ｺｰﾄﾞを入力してください"

            Case sender Is Me.txtSoukoCd
                Me.lblInputInfo.Text = "倉庫ｺｰﾄﾞを入力してください"

            Case sender Is Me.txtHdataNo
                Me.lblInputInfo.Text = "発注ﾃﾞｰﾀNoを入力してください"

            Case sender Is Me.txtSirskCd
                Me.lblInputInfo.Text = "仕入先ｺｰﾄﾞを入力してください"

            Case sender Is Me.txtHinCd
                Me.lblInputInfo.Text = "商品ｺｰﾄﾞを入力してください"

            Case sender Is Me.txtKenpinSur
                Me.lblInputInfo.Text = "数量を入力してください"

            Case sender Is Me.txtKenpinYmd
                Me.lblInputInfo.Text = "日付を入力してください"

            Case sender Is Me.txtInpman
                Me.lblInputInfo.Text = "検品担当者ｺｰﾄﾞを入力してください"

            Case Else
                Me.lblInputInfo.Text = ""
        End Select
    End Sub

    Private Sub txtKaisyaCd_TextChanged(sender As Object, e As EventArgs) Handles txtKaisyaCd.TextChanged
        ' An empty company code sets gstrKaiCd to '0001' and clears and locks the warehouse,
        ' product, supplier and inspector boxes. Any other text is stored in gstrKaiCd and unlocks
        ' those boxes.
        If txtKaisyaCd.Text = "" Then
            gstrKaiCd = "0001"
            txtSoukoCd.Text = ""
            ' The cast to the GrapeCity EditBase type is used to reach its ReadOnly property on
            ' the code box.
            CType(txtSoukoCd, EditBase).ReadOnly = True
            txtHinCd.Text = ""
            CType(txtHinCd, EditBase).ReadOnly = True
            txtSirskCd.Text = ""
            CType(txtSirskCd, EditBase).ReadOnly = True
            txtInpman.Text = ""
            CType(txtInpman, EditBase).ReadOnly = True

        Else
            gstrKaiCd = txtKaisyaCd.Text
            CType(txtSoukoCd, EditBase).ReadOnly = False
            CType(txtHinCd, EditBase).ReadOnly = False
            CType(txtSirskCd, EditBase).ReadOnly = False
            CType(txtInpman, EditBase).ReadOnly = False
        End If
    End Sub

End Class

Partial Public Class FRM_F34_002
    Inherits System.Windows.Forms.Form

#Region "列挙"

    ''' <summary>発注明細</summary>
    Private Enum enmCol_Hattyu
        'スプレッドシートの列定義
        KaisyaCd                                                'A列:KAISYA_CD
        ''' <summary>
        ''' Enum values count up from KaisyaCd = 0, so each member is the zero-based grid column.
        ''' HdataNo is column 1, and TnkYmd, filled from TRK_YMD, is column 4.
        ''' </summary>
        HdataNo                                                 'B列:HDATA_NO
        HtuNo                                                   'C列:HTU_NO
        SirskCd                                                 'D列:SIRSK_CD
        TnkYmd                                                  'E列:TRK_YMD

    End Enum

    ''' <summary>変更明細</summary>
    Private Enum enmCol_Henk
        'スプレッドシートの列定義
        kenpinSur                                                 'A列:検品数量
        ''' <summary>
        ''' kenpinSur is column 0, so this member is column 1. TuisekiCdCSV is column 3, and MeiSeq
        ''' is the last at column 18.
        ''' </summary>
        kenpinYmd                                                 'B列:検品日
        ZanSur                                                  'C列：発注残数
        TuisekiCdCSV                                            'CSV貼付け用
        HaitYmd                                                 'E列:配達日
        DenNo                                                   'F列:(伝票番号)取引先-部課連番
        TokskCd                                                 'G列:(取引先コード)取引先-取引先CD
        TokskNm1                                                'H列:(取引先名１)取引先-取引先名１
        TokskNm2                                                'I列:(取引先名称２)取引先-取引先名２
        LineNo                                                  'J列:(行番号)取引先-部課連番
        HinCd                                                   'K列:(商品ｺｰド)商品-商品CD
        HinNm                                                   'L列:(商品名)商品-商品名
        Kikaku                                                  'M列:(規格)商品-規格
        SoukoRm                                                  'N列:(ロット番号)商品－ロット番号
        DataNo                                                  'O列:(自動連番)売上-ヘッダデータNo
        DenYmd                                                  'P列:(伝票日付)売上-売上伝票日付
        TuisekiFl                                               'Q列:(売上-処理フラグ)追跡番号有無
        KaisyaCd                                                'R列:(売上-会社コード)会社CD
        MeiSeq                                                  'S列:(売上明細-明細連番)明細連番

    End Enum

    ''' <summary>入荷検品一覧明細</summary>
    Private Enum enmCol_Nyuka
        'スプレッドシートの列定義
        AutoNo                                                  'A列:AUTO_NO
        ''' <summary>
        ''' AutoNo is column 0 and this member is column 1. TnkYmd, last at column 9, is filled from
        ''' TRK_YMD.
        ''' </summary>
        KaisyaCd                                                'B列:KAISYA_CD
        SoukoCd                                                 'C列:SOUKO_CD
        HdataNo                                                 'D列:HDATA_NO
        SirskCd                                                 'E列:SIRSK_CD
        kenpinYmd                                                 'F列:KENPIN_YMD
        HinCd                                                   'G列:HIN_CD
        kenpinSur                                                 'H列:KENPIN_SUR
        Inpman                                                  'I列:INPMAN
        TnkYmd                                                  'J列:TRK_YMD

    End Enum

    ''' <summary>出荷検品一覧明細</summary>
    Private Enum enmCol_Syukka
        'スプレッドシートの列定義
        KenpinSumiFl                                            'A列:検品済みフラグ
        ''' <summary>
        ''' KenpinSumiFl is column 0, Sur is column 10 and MeiSeq is column 16. The confirm and
        ''' delete handlers read their keys through these indexes.
        ''' </summary>
        HaitYmd                                                 'B列:配達日
        DenNo                                                   'C列:(伝票番号)取引先-部課連番
        TokskCd                                                 'D列:(取引先コード)取引先-取引先CD
        TokskNm1                                                'E列:(取引先名１)取引先-取引先名１
        TokskNm2                                                'F列:(取引先名称２)取引先-取引先名２
        LineNo                                                  'G列:(行番号)取引先-部課連番
        HinCd                                                   'H列:(商品ｺｰド)商品-商品CD
        HinNm                                                   'I列:(商品名)商品-商品名
        Kikaku                                                  'J列:(規格)商品-規格
        Sur                                                     'K列:(残数)売上明細-残数
        SoukoRm                                                  'L列:(ロット番号)商品－ロット番号
        DataNo                                                  'M列:(自動連番)売上-ヘッダデータNo
        DenYmd                                                  'N列:(伝票日付)売上-売上伝票日付
        TuisekiFl                                               'O列:(売上-処理フラグ)追跡番号有無
        KaisyaCd                                                'P列:(売上-会社コード)会社CD
        MeiSeq                                                  'Q列:(売上明細-明細連番)明細連番
    End Enum

    ''' <summary>棚卸検品一覧明細</summary>
    Private Enum enmCol_Tana
        'スプレッドシートの列定義
        AutoNo                                                  'A列:AUTO_NO
        ''' <summary>
        ''' AutoNo is column 0. TnkYmd, last at column 7, is filled from TRK_YMD.
        ''' </summary>
        KaisyaCd                                                'B列:KAISYA_CD
        SoukoCd                                                 'C列:SOUKO_CD
        kenpinYmd                                                 'D列:KENPIN_YMD
        HinCd                                                   'E列:HIN_CD
        kenpinSur                                                 'F列:KENPIN_SUR
        Inpman                                                  'G列:INPMAN
        TnkYmd                                                  'H列:TRK_YMD

    End Enum

    ''' <summary>追跡一覧明細</summary>
    Private Enum enmCol_Tuiseki
        'スプレッドシートの列定義
        KaisyaCd                                                'A列:KAISYA_CD
        ''' <summary>
        ''' KaisyaCd is column 0, SyoriFl is column 2 and TuisekiCd is column 4. All four key
        ''' columns are read back by the tracking delete.
        ''' </summary>
        DataNo                                                  'B列:DATA_NO
        SyoriFl                                                 'C列:SYORI_FL
        MeiSeq                                                  'D列:MEI_SEQ
        TuisekiCd                                               'E列:TUISEKI_CD
    End Enum

#End Region

#Region "棚卸検品明細一覧"

    ''' <summary>
    ''' 一時DBのハンディ棚卸検品データをシートに読み込む
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnRefresh_Tana_Click(sender As Object, e As EventArgs) Handles btnRefresh_Tana.Click
        Dim b As New System.Text.StringBuilder

        Dim ds As DataSet = Nothing
        Dim strMessage As String = ""

        Try
            ''取得SQL
            b.Length = 0
            b.AppendLine("SELECT * FROM H05_TANA ")
            b.AppendLine("ORDER BY ")
            ' AUTO_NO leads the sort, as on the receiving tab.
            b.AppendLine(" AUTO_NO, KAISYA_CD, SOUKO_CD, KENPIN_YMD, HIN_CD")

            ''SQL実行
            ds = New DataSet
            If m_cnnTempDB_Sub.ExecuteAdapter(b.ToString, ds, "") < 0 Then
                strMessage = "一時DBのハンディ棚卸検品データの読み込みに失敗しました。"
                ' Return inside the Try still runs the Finally, so ds is disposed and the message
                ' is shown.
                Return
            End If

            ''結果内容を反映
            Dim intRowCnt As Integer                        '設定先行番号
            Dim r As DataRow

            '値クリア
            With spd_Tana_sheet
                ' The grid is emptied before the row-count check, so an empty table leaves it
                ' blank.
                .RowCount = 0
            End With

            ''値が0件の場合、処理終了
            If ds.Tables(0).Rows.Count = 0 Then
                Return
            End If

            With spd_Tana_sheet
                .RowCount = ds.Tables(0).Rows.Count

                For intRowCnt = 0 To ds.Tables(0).Rows.Count - 1
                    r = ds.Tables(0).Rows(intRowCnt)

                    .Cells(intRowCnt, enmCol_Tana.AutoNo).Text = CStr(r("AUTO_NO")).Trim
                    .Cells(intRowCnt, enmCol_Tana.KaisyaCd).Text = CStr(r("KAISYA_CD")).Trim
                    .Cells(intRowCnt, enmCol_Tana.SoukoCd).Text = CStr(r("SOUKO_CD")).Trim
                    .Cells(intRowCnt, enmCol_Tana.kenpinYmd).Text = Com06_DayFmt(CStr(r("KENPIN_YMD")).Trim)
                    .Cells(intRowCnt, enmCol_Tana.HinCd).Text = CStr(r("HIN_CD")).Trim
                    ' CInt rounds the stored quantity for display, with halves going to the even
                    ' neighbour.
                    .Cells(intRowCnt, enmCol_Tana.kenpinSur).Text = CStr(CInt(r("KENPIN_SUR")))
                    .Cells(intRowCnt, enmCol_Tana.TnkYmd).Text = CStr(r("TRK_YMD"))
                    .Cells(intRowCnt, enmCol_Tana.Inpman).Text = CStr(r("INPMAN"))
                Next intRowCnt
            End With

            ''XXX.上記と同時にSELLCHANGEイベントが発生し、エラーが発生するため、強制的にフォーカスをセルに当てる。
            spd_Tana_sheet.SetActiveCell(0, 0)
            ' With Option Strict Off, the Object sender is assigned to ActiveControl without a
            ' cast and converted at run time.
            Me.ActiveControl = sender

        Catch ex As Exception
            Dim objFrame As StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            strMessage = ex.Message & vbNewLine & vbNewLine & objFrame.GetMethod().ReflectedType.ToString & vbNewLine & objFrame.GetMethod.Name

        Finally
            If ds IsNot Nothing Then
                Try
                    ds.Dispose()
                Catch ex As Exception
                End Try
            End If
            If strMessage <> "" Then
                MessageBox.Show(strMessage, "ハンディ連携処理", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' 棚卸検品ﾃﾞｰﾀを追加する
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnKenpinOn_Tana_Click(sender As Object, e As EventArgs) Handles btnKenpinOn_Tana.Click
        Dim b As New System.Text.StringBuilder
        Dim strMessage As String = ""

        Try
            ''確認メッセージを表示
            If MessageBox.Show("棚卸検品ﾃﾞｰﾀに追加してよろしいですか？", _
                               "ハンディ連携処理", _
                               MessageBoxButtons.YesNo, MessageBoxIcon.Question, _
                               MessageBoxDefaultButton.Button2) <> Windows.Forms.DialogResult.Yes Then
                Exit Try
            End If

            ''入力チェック
            If txtKaisyaCd_Tana.Text = "" Then
                ' The checks below run in the order of the entry fields and stop at the first
                ' missing value.
                strMessage = "会社ｺｰﾄﾞを入力してください"
                Exit Try
            End If
            ''倉庫コード確認
            txtSoukoCd_Tana.CdCheck()
            If txtSoukoCd_Tana.Text = "" Then
                strMessage = "倉庫ｺｰﾄﾞを入力してください"
                Exit Try
            End If
            If txtKenpinYmd_Tana.Text = "" Then
                strMessage = "棚卸日を入力してください"
                Exit Try
            End If
            ''商品コード確認
            txtHinCd_Tana.CdCheck()
            If txtHinCd_Tana.Text = "" Then
                strMessage = "商品ｺｰﾄﾞを入力してください"
                Exit Try
            End If
            ' Same positive-quantity rule as on the receiving tab.
            If txtKenpinSur_Tana.Value <= 0 Then
                strMessage = "棚卸数はプラスで入力してください"
                Exit Try
            End If
            ''検品担当者コード確認
            txtInpman_Tana.CdCheck()
            If txtInpman_Tana.Text = "" Then
                strMessage = "検品担当者ｺｰﾄﾞを入力してください"
                Exit Try
            End If

            ''棚卸検品ﾃﾞｰﾀへINSERT
            b.Length = 0
            b.AppendLine("INSERT INTO H05_TANA　")
            b.AppendLine("(KAISYA_CD,SOUKO_CD,KENPIN_YMD,HIN_CD,KENPIN_SUR, INPMAN) ")
            b.AppendLine("VALUES ")
            b.AppendLine("('" & txtKaisyaCd_Tana.Text.Replace("'", "''") & "', ")
            b.AppendLine("'" & txtSoukoCd_Tana.Text.Replace("'", "''") & "', ")
            b.AppendLine("'" & txtKenpinYmd_Tana.Text.Replace("'", "''") & "', ")
            b.AppendLine("'" & txtHinCd_Tana.Text.Replace("'", "''") & "', ")
            b.AppendLine(txtKenpinSur_Tana.Value & ", ")
            b.AppendLine("'" & txtInpman_Tana.Text.Replace("'", "''") & "') ")
            ' On failure the entered values stay in the fields; they are cleared only after the
            ' insert succeeds.
            If m_cnnTempDB_Sub.RunSql(b.ToString, 0) < 0 Then
                strMessage = "一時DBの棚卸検品データへの追加に失敗しました"
                Exit Try
            End If

            ''次データ入力のため入力項目をクリア
            txtKaisyaCd_Tana.Text = ""
            txtSoukoCd_Tana.Text = ""
            txtKenpinYmd_Tana.Text = ""
            txtHinCd_Tana.Text = ""
            txtKenpinSur_Tana.Text = ""
            txtInpman_Tana.Text = ""
            ' The explicit call locks and clears the dependent code boxes again now that the
            ' company code is empty.
            txtKaisyaCd_Tana_TextChanged(Nothing, Nothing)
            ' The grid is emptied so the added row appears only after a refresh.
            spd_Tana_sheet.RowCount = 0

        Catch ex As Exception
            Dim objFrame As StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            strMessage = ex.Message & vbNewLine & vbNewLine & objFrame.GetMethod().ReflectedType.ToString & vbNewLine & objFrame.GetMethod.Name

        Finally
            If strMessage <> "" Then
                MessageBox.Show(strMessage, "ハンディ連携処理", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' 一時DBの棚卸検品ﾃﾞｰﾀを削除する
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnDelete_Tana_Click(sender As Object, e As EventArgs) Handles btnDelete_Tana.Click
        Dim b As New System.Text.StringBuilder
        Dim strMessage As String = ""
        Dim cellRangeArray() As FarPoint.Win.Spread.Model.CellRange = Nothing

        Try
            cellRangeArray = spd_Tana_sheet.GetSelections

            ''選択されている明細が無い場合、処理終了
            If cellRangeArray.Length = 0 Then
                ' Nothing selected ends the handler before any prompt.
                Exit Try
            End If

            ''確認メッセージを表示
            If MessageBox.Show("選択中の棚卸検品ﾃﾞｰﾀを削除してよろしいですか？", _
                               "ハンディ連携処理", _
                               MessageBoxButtons.YesNo, MessageBoxIcon.Question, _
                               MessageBoxDefaultButton.Button2) <> Windows.Forms.DialogResult.Yes Then
                Exit Try
            End If

            ''選択明細をすべて削除する
            For intSelCnt As Integer = 0 To cellRangeArray.Length - 1
                For intRowCnt As Integer = 0 To cellRangeArray(intSelCnt).RowCount - 1

                    ' Each range covers RowCount rows starting at Row, as in the other delete
                    ' handlers.
                    Dim rowIndex As Integer = cellRangeArray(intSelCnt).Row + intRowCnt

                    Dim strAutoNo As String = spd_Tana_sheet.Cells(rowIndex, enmCol_Tana.AutoNo).Text

                    ''一時DBの棚卸検品データを削除
                    b.Length = 0
                    b.AppendLine("DELETE FROM H05_TANA ")
                    b.AppendLine("WHERE ")
                    ' The cell text is inserted as-is, without ToSqlNumber, so the statement
                    ' matches the AUTO_NO exactly as the refresh displayed it.
                    b.AppendLine(" AUTO_NO = " & strAutoNo & " ")
                    If m_cnnTempDB_Sub.RunSql(b.ToString, 0) < 0 Then
                        strMessage = "一時DBのハンディ棚卸検品データの削除に失敗しました。" & _
                                     "(自動データNo=" & strAutoNo & ")"
                        ' The loop stops at the first failing row; later rows are not attempted,
                        ' and the grid keeps its rows.
                        Exit Try
                    End If
                Next intRowCnt
            Next intSelCnt

            ''明細をクリアする
            spd_Tana_sheet.RowCount = 0

        Catch ex As Exception
            Dim objFrame As StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            strMessage = ex.Message & vbNewLine & vbNewLine & objFrame.GetMethod().ReflectedType.ToString & vbNewLine & objFrame.GetMethod.Name

        Finally
            If strMessage <> "" Then
                MessageBox.Show(strMessage, "ハンディ連携処理", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' 説明文表示
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub txtKaisyaCd_Tana_Enter(sender As Object, e As EventArgs) Handles txtKaisyaCd_Tana.Enter, _
                                                                                txtKenpinYmd_Tana.Enter, _
                                                                                txtKenpinSur_Tana.Enter, _
                                                                                txtSoukoCd_Tana.Enter, _
                                                                                txtHinCd_Tana.Enter, _
                                                                                txtInpman_Tana.Enter
        ''入力情報エリア
        Select Case True
            ' Select Case True runs the first branch whose sender test holds; the hint goes to
            ' lblInputInfo_Tana.
            Case sender Is txtKaisyaCd_Tana
                lblInputInfo_Tana.Text = "会社ｺｰﾄﾞを入力してください"
            Case sender Is txtSoukoCd_Tana
                lblInputInfo_Tana.Text = "倉庫ｺｰﾄﾞを入力してください"
            Case sender Is txtHinCd_Tana
                lblInputInfo_Tana.Text = "商品ｺｰﾄﾞを入力してください"
            Case sender Is txtKenpinSur_Tana
                lblInputInfo_Tana.Text = "棚卸数量を入力してください"
            Case sender Is txtKenpinYmd_Tana
                lblInputInfo_Tana.Text = "棚卸日を入力してください"
            Case sender Is txtInpman_Tana
                lblInputInfo_Tana.Text = "検品担当者ｺｰﾄﾞを入力してください"
            Case Else
                lblInputInfo_Tana.Text = ""
        End Select
    End Sub

    ''' <summary>
    ''' 会社コードのテキストが変わった
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub txtKaisyaCd_Tana_TextChanged(sender As Object, e As EventArgs) Handles txtKaisyaCd_Tana.TextChanged
        ' Same gating as the receiving company code, but through FK01.gstrKaiCd and without a
        ' supplier box. Empty text sets '0001' and clears and locks the warehouse, product and
        ' inspector boxes; other text is stored there and unlocks them.
        If txtKaisyaCd_Tana.Text = "" Then
            'グローバル変数に会社コードセット
            FK01.gstrKaiCd = "0001"

            txtSoukoCd_Tana.Text = ""
            DirectCast(txtSoukoCd_Tana, GrapeCity.Win.Editors.EditBase).ReadOnly = True
            txtHinCd_Tana.Text = ""
            DirectCast(txtHinCd_Tana, GrapeCity.Win.Editors.EditBase).ReadOnly = True
            txtInpman_Tana.Text = ""
            DirectCast(txtInpman_Tana, GrapeCity.Win.Editors.EditBase).ReadOnly = True
        Else
            'グローバル変数に会社コードセット
            FK01.gstrKaiCd = txtKaisyaCd_Tana.Text

            DirectCast(txtSoukoCd_Tana, GrapeCity.Win.Editors.EditBase).ReadOnly = False
            DirectCast(txtHinCd_Tana, GrapeCity.Win.Editors.EditBase).ReadOnly = False
            DirectCast(txtInpman_Tana, GrapeCity.Win.Editors.EditBase).ReadOnly = False
        End If
    End Sub

#End Region

#Region "発注明細一覧"

    ''' <summary>
    ''' 一時DBのハンディ発注データをシートに読み込む
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnRefresh_Hattyu_Click(sender As Object, e As EventArgs) Handles btnRefresh_Hattyu.Click
        Dim b As New System.Text.StringBuilder

        Dim ds As DataSet = Nothing
        Dim strMessage As String = ""

        Try
            ''取得SQL
            b.Length = 0
            ' Reads the whole D21_HTU_HD table, ordered by company and order data number; only
            ' five of its columns are shown.
            b.AppendLine("SELECT * FROM D21_HTU_HD ")
            b.AppendLine("ORDER BY ")
            b.AppendLine(" KAISYA_CD, HDATA_NO  ")

            ''SQL実行
            ds = New DataSet
            If m_cnnTempDB_Sub.ExecuteAdapter(b.ToString, ds, "") < 0 Then
                strMessage = "一時DBのハンディ発注データの読み込みに失敗しました。"
                ' Return still runs the Finally, which disposes ds and shows the message.
                Return
            End If

            ''結果内容を反映
            Dim intRowCnt As Integer                        '設定先行番号
            Dim r As DataRow

            '値クリア
            With spd_Hattyu_sheet
                .RowCount = 0
            End With

            ''値が0件の場合、処理終了
            If ds.Tables(0).Rows.Count = 0 Then
                ' An empty table leaves the grid blank, because the rows were already cleared
                ' above.
                Return
            End If

            With spd_Hattyu_sheet
                .RowCount = ds.Tables(0).Rows.Count

                For intRowCnt = 0 To ds.Tables(0).Rows.Count - 1
                    r = ds.Tables(0).Rows(intRowCnt)

                    .Cells(intRowCnt, enmCol_Hattyu.KaisyaCd).Text = CStr(r("KAISYA_CD")).Trim
                    .Cells(intRowCnt, enmCol_Hattyu.HdataNo).Text = CStr(r("HDATA_NO")).Trim
                    .Cells(intRowCnt, enmCol_Hattyu.HtuNo).Text = CStr(r("HTU_NO")).Trim
                    .Cells(intRowCnt, enmCol_Hattyu.SirskCd).Text = CStr(r("SIRSK_CD")).Trim
                    ' TRK_YMD goes into the column named TnkYmd, as on the other tabs.
                    .Cells(intRowCnt, enmCol_Hattyu.TnkYmd).Text = CStr(r("TRK_YMD")).Trim
                Next intRowCnt
            End With

            ''XXX.上記と同時にSELLCHANGEイベントが発生し、エラーが発生するため、強制的にフォーカスをセルに当てる。
            spd_Hattyu_sheet.SetActiveCell(0, 0)
            Me.ActiveControl = sender

        Catch ex As Exception
            Dim objFrame As StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            strMessage = ex.Message & vbNewLine & vbNewLine & objFrame.GetMethod().ReflectedType.ToString & vbNewLine & objFrame.GetMethod.Name

        Finally
            If ds IsNot Nothing Then
                Try
                    ds.Dispose()
                Catch ex As Exception
                End Try
            End If
            If strMessage <> "" Then
                MessageBox.Show(strMessage, "ハンディ連携処理", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' 一時DBの発注ﾃﾞｰﾀを削除する
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnDelete_Hattyu_Click(sender As Object, e As EventArgs) Handles btnDelete_Hattyu.Click
        Dim b As New System.Text.StringBuilder
        Dim strMessage As String = ""
        Dim cellRangeArray() As FarPoint.Win.Spread.Model.CellRange = Nothing

        Try
            ' The selection may hold several ranges because the sheet is in ExtendedSelect mode.
            cellRangeArray = spd_Hattyu_sheet.GetSelections

            ''選択されている明細が無い場合、処理終了
            If cellRangeArray.Length = 0 Then
                Exit Try
            End If

            ''確認メッセージを表示
            If MessageBox.Show("選択中の発注ﾃﾞｰﾀを削除してよろしいですか？", _
                               "ハンディ連携処理", _
                               MessageBoxButtons.YesNo, MessageBoxIcon.Question, _
                               MessageBoxDefaultButton.Button2) <> Windows.Forms.DialogResult.Yes Then
                Exit Try
            End If

            ''選択明細をすべて削除する
            For intSelCnt As Integer = 0 To cellRangeArray.Length - 1
                For intRowCnt As Integer = 0 To cellRangeArray(intSelCnt).RowCount - 1

                    Dim rowIndex As Integer = cellRangeArray(intSelCnt).Row + intRowCnt

                    Dim strHdataNo As String = spd_Hattyu_sheet.Cells(rowIndex, enmCol_Hattyu.HdataNo).Text
                    Dim strKaisyaCd As String = spd_Hattyu_sheet.Cells(rowIndex, enmCol_Hattyu.KaisyaCd).Text

                    ''一時DBの発注データを削除
                    b.Length = 0
                    b.AppendLine("DELETE FROM D21_HTU_HD ")
                    b.AppendLine("WHERE ")
                    ' HDATA_NO is inserted as the grid text; together with KAISYA_CD it selects
                    ' the rows to remove.
                    b.AppendLine(" HDATA_NO = " & strHdataNo & " AND ")
                    b.AppendLine(" KAISYA_CD = '" & strKaisyaCd.Replace("'", "''") & "' ")

                    If m_cnnTempDB_Sub.RunSql(b.ToString, 0) < 0 Then
                        strMessage = "一時DBのハンディ発注データの削除に失敗しました。" & _
                                     "(発注データNo=" & strHdataNo & "、" & _
                                     "会社ｺｰﾄﾞ=" & strKaisyaCd & ")"

                        ' The first failure ends the loop, and the grid keeps its rows for another
                        ' attempt.
                        Exit Try
                    End If
                Next intRowCnt
            Next intSelCnt

            ''明細をクリアする
            spd_Hattyu_sheet.RowCount = 0

        Catch ex As Exception
            Dim objFrame As StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            strMessage = ex.Message & vbNewLine & vbNewLine & objFrame.GetMethod().ReflectedType.ToString & vbNewLine & objFrame.GetMethod.Name

        Finally
            If strMessage <> "" Then
                MessageBox.Show(strMessage, "ハンディ連携処理", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

#End Region

#Region "追跡一覧"

    ''' <summary>
    ''' 一時DBのハンディ追跡データをシートに読み込む
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnRefresh_Tuiseki_Click(sender As Object, e As EventArgs) Handles btnRefresh_Tuiseki.Click
        Dim b As New System.Text.StringBuilder

        Dim ds As DataSet = Nothing
        Dim strMessage As String = ""

        Try
            ''取得SQL
            b.Length = 0
            b.AppendLine("SELECT * FROM H03_TUISEKI ")
            b.AppendLine("ORDER BY ")
            ' The sort groups codes for the same data number by flag, then by detail sequence and
            ' code.
            b.AppendLine(" KAISYA_CD, DATA_NO, SYORI_FL, MEI_SEQ, TUISEKI_CD")

            ''SQL実行
            ds = New DataSet
            If m_cnnTempDB_Sub.ExecuteAdapter(b.ToString, ds, "") < 0 Then
                strMessage = "一時DBのハンディ追跡データの読み込みに失敗しました。"
                Return
            End If

            ''結果内容を反映
            Dim intRowCnt As Integer                        '設定先行番号
            Dim r As DataRow

            '値クリア
            With spd_Tuiseki_sheet
                .RowCount = 0
            End With

            ''値が0件の場合、処理終了
            If ds.Tables(0).Rows.Count = 0 Then
                Return
            End If

            With spd_Tuiseki_sheet
                .RowCount = ds.Tables(0).Rows.Count

                For intRowCnt = 0 To ds.Tables(0).Rows.Count - 1
                    r = ds.Tables(0).Rows(intRowCnt)

                    .Cells(intRowCnt, enmCol_Tuiseki.KaisyaCd).Text = CStr(r("KAISYA_CD")).Trim
                    .Cells(intRowCnt, enmCol_Tuiseki.DataNo).Text = CStr(r("DATA_NO")).Trim
                    .Cells(intRowCnt, enmCol_Tuiseki.SyoriFl).Text = CStr(r("SYORI_FL")).Trim
                    .Cells(intRowCnt, enmCol_Tuiseki.MeiSeq).Text = CStr(r("MEI_SEQ")).Trim
                    ' All five columns are trimmed here, so the delete below matches on trimmed
                    ' values.
                    .Cells(intRowCnt, enmCol_Tuiseki.TuisekiCd).Text = CStr(r("TUISEKI_CD")).Trim
                Next intRowCnt
            End With

            ''XXX.上記と同時にSELLCHANGEイベントが発生し、エラーが発生するため、強制的にフォーカスをセルに当てる。
            spd_Tuiseki_sheet.SetActiveCell(0, 0)
            ' Focus returns to the clicked button after the first cell is activated.
            Me.ActiveControl = sender

        Catch ex As Exception
            Dim objFrame As StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            strMessage = ex.Message & vbNewLine & vbNewLine & objFrame.GetMethod().ReflectedType.ToString & vbNewLine & objFrame.GetMethod.Name

        Finally
            If ds IsNot Nothing Then
                Try
                    ds.Dispose()
                Catch ex As Exception
                End Try
            End If
            If strMessage <> "" Then
                MessageBox.Show(strMessage, "ハンディ連携処理", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' 一時DBの追跡ﾃﾞｰﾀを削除する
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnDelete_Tuiseki_Click(sender As Object, e As EventArgs) Handles btnDelete_Tuiseki.Click
        Dim b As New System.Text.StringBuilder
        Dim strMessage As String = ""
        Dim cellRangeArray() As FarPoint.Win.Spread.Model.CellRange = Nothing

        Try
            cellRangeArray = spd_Tuiseki_sheet.GetSelections

            ''選択されている明細が無い場合、処理終了
            If cellRangeArray.Length = 0 Then
                Exit Try
            End If

            ''確認メッセージを表示
            If MessageBox.Show("選択中の追跡ﾃﾞｰﾀを削除してよろしいですか？", _
                               "ハンディ連携処理", _
                               MessageBoxButtons.YesNo, MessageBoxIcon.Question, _
                               MessageBoxDefaultButton.Button2) <> Windows.Forms.DialogResult.Yes Then
                Exit Try
            End If

            ''選択明細をすべて削除する
            For intSelCnt As Integer = 0 To cellRangeArray.Length - 1
                For intRowCnt As Integer = 0 To cellRangeArray(intSelCnt).RowCount - 1

                    ' Each range covers RowCount rows starting at Row.
                    Dim rowIndex As Integer = cellRangeArray(intSelCnt).Row + intRowCnt

                    Dim strDataNo As String = spd_Tuiseki_sheet.Cells(rowIndex, enmCol_Tuiseki.DataNo).Text
                    Dim strSyoriFl As String = spd_Tuiseki_sheet.Cells(rowIndex, enmCol_Tuiseki.SyoriFl).Text
                    Dim strTuisekiCd As String = spd_Tuiseki_sheet.Cells(rowIndex, enmCol_Tuiseki.TuisekiCd).Text
                    Dim strKaisyaCd As String = spd_Tuiseki_sheet.Cells(rowIndex, enmCol_Tuiseki.KaisyaCd).Text

                    ''一時DBの追跡データを削除
                    b.Length = 0
                    ' The WHERE clause uses data number, flag, code and company but not MEI_SEQ.
                    ' One selected row therefore removes every entry with those four values,
                    ' across all detail sequences.
                    b.AppendLine("DELETE FROM H03_TUISEKI ")
                    b.AppendLine("WHERE ")
                    b.AppendLine(" DATA_NO = " & strDataNo & " AND ")
                    ' DATA_NO and SYORI_FL are inserted as the displayed text, without
                    ' ToSqlNumber.
                    b.AppendLine(" SYORI_FL = " & strSyoriFl & " AND ")
                    b.AppendLine(" TUISEKI_CD = '" & strTuisekiCd.Replace("'", "''") & "' AND ")
                    b.AppendLine(" KAISYA_CD = '" & strKaisyaCd.Replace("'", "''") & "' ")


                    If m_cnnTempDB_Sub.RunSql(b.ToString, 0) < 0 Then
                        strMessage = "一時DBのハンディ追跡データの削除に失敗しました。" & _
                                     "(売上データNo=" & strDataNo & "、" & _
                                     "処理ﾌﾗｸﾞ=" & strSyoriFl & "、" & _
                                     "追跡番号=" & strTuisekiCd & "、" & _
                                     "会社ｺｰﾄﾞ=" & strKaisyaCd & ")"

                        ' The first failure stops the loop, and the message lists all four key
                        ' values of the failing row.
                        Exit Try
                    End If
                Next intRowCnt
            Next intSelCnt

            ''明細をクリアする
            spd_Tuiseki_sheet.RowCount = 0

        Catch ex As Exception
            Dim objFrame As StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            strMessage = ex.Message & vbNewLine & vbNewLine & objFrame.GetMethod().ReflectedType.ToString & vbNewLine & objFrame.GetMethod.Name

        Finally
            If strMessage <> "" Then
                MessageBox.Show(strMessage, "ハンディ連携処理", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

#End Region

End Class
