' Keeps the 商品種別 master list in a FarPoint Spread grid. Rows are loaded on a BackgroundWorker and
' edited through one floating input control laid over the active cell. Added, changed and deleted
' rows are written back in a single transaction. Load calls FncShowItiran, which starts
' bgWorkerHyoji; its completion handler fills the sheet, applies the permission locks and appends
' a blank entry row. Moving between cells runs ShowEditor and SetEditor to open the overlay, then
' HideEditor and CellUpdateFromEditor to write it back and mark changed rows in hidden column 0.
' SubF5Syori checks the rows with FncErrCheck and hands KousinHinSyu to bgWorkerKousin,
' SubF10Syori exports to .xlsx with OfficeOpenXml, and the fields m_curRow, m_curCol and
' m_curEditor are shared by every editor routine.
Option Explicit On

Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports GrapeCity.Win.Editors

Imports OfficeOpenXml

''' <summary>
''' Footer actions arrive through the SubF5Syori to SubF11Syori overrides, and grid editing arrives
''' through the spdMaster events and the shared overlay key handler. Both paths end in ShowEditor
''' and HideEditor, so those two routines must keep m_curEditor, m_curRow and m_curCol consistent.
''' </summary>
Public Class FRM_M62_001
    '---------------------------------------------------------------------------
    '   機能：商品種別登録 用 フォームクラス
    '
    '   定数  ：
    '
    '   変数  ：
    '         m_hinSyuData                      : 一覧データ
    '         m_clsHinSyu                       : CLS_M62_HinSyu
    '
    '   関数  ：
    '
    '   備考  ：
    '
    '   履歴  : 2011/01/27 CREATE
    '---------------------------------------------------------------------------

#Region "列挙体"

    ''' <summary>
    ''' 画面モード(Spread)
    ''' </summary>
    Public Enum enmSht
        Bnr
    End Enum

    ''' <summary>
    ''' 列インデックス
    ''' </summary>
    Public Enum enmCol
        ''' <summary>
        ''' Member values double as sheet column indexes. Column 0 holds "1" once any value in the
        ''' row has been changed.
        ''' </summary>
        HenkoFlg                                                    ' (0)変更フラグ pkey
        ''' <summary>
        ''' The explicit 1 matches the value HenkoFlg already implies. The members that follow count
        ''' up to Cnter = 19, which is why SetSpdDefine and the load completion both set ColumnCount
        ''' to 20; adding a column means raising that count in both places.
        ''' </summary>
        DelBtn = 1                                                  ' (1)削除ボタン
        ''' <summary>
        ''' HinSyuBnr and SiyoKbn hold codes in hidden columns placed directly left of their
        ''' display-name columns. SetItiranCboList and CellUpdateFromEditor reach the code cell as
        ''' the name column minus one, so this adjacency must survive any reordering.
        ''' </summary>
        HinSyuBnr                                                   ' (2)商品種別分類ｺｰﾄﾞ
        HinSyuBnrNm                                                 ' (3)商品種別分類
        Cd                                                          ' (4)ｺｰﾄﾞ
        Nm                                                          ' (5)名称
        Rm                                                          ' (6)略名
        Junjo                                                       ' (7)表示順
        SiyoKbn                                                     ' (8)使用区分
        SiyoKbnNm                                                   ' (9)使用区分
        YayoiKasiKmk                                                ' (10)弥生_貸方科目
        YayoiKasiHjo                                                ' (11)弥生_貸方補助科目
        BugyoKasiKmk                                                ' (12)奉行_貸方科目
        BugyoKasiHjo                                                ' (13)奉行_貸方補助科目
        DaijinKasiKmk                                               ' (14)大臣_貸方科目
        DaijinKasiHjo                                               ' (15)大臣_貸方補助科目
        ''' <summary>
        ''' A blank TrkYmd cell is how the form tells an unsaved row from a stored one.
        ''' SetSpdCellLock, ShowEditor, SetEditor and KousinHinSyu all branch on it.
        ''' </summary>
        TrkYmd                                                      ' (16)登録日時
        MntYmd                                                      ' (17)更新日時
        Inpman                                                      ' (18)入力担当者
        Cnter                                                       ' (19)更新回数
    End Enum

#End Region

#Region "定数"
    ' 画面共通
    Private Const C_GAMEN_NAME As String = "商品種別登録"
    ''' <summary>
    ''' These named styles are registered once in SetSpdDefine and applied later to cell ranges by
    ''' StyleName, so any name used on cells must be registered there first.
    ''' </summary>
    Private Const C_STYLENAME_TEXT As String = "styText"
    Private Const C_STYLENAME_TEXT_RIGHT As String = "styTextRight"
    Private Const C_STYLENAME_YMD As String = "styYmd"
    Private Const C_STYLENAME_INTEGER As String = "styNum"
    Private Const C_STYLENAME_DELCHK As String = "styDelChk"

    ''' <summary>
    ''' Used only in the existence check at the start of SubF10Syori; the export itself builds a new
    ''' workbook from scratch.
    ''' </summary>
    Private Const C_LST_FMT_FILENM As String = "\FkHb_ListFmtMst.xlsm"                          ' エクセル出力テンプレートファイル
    Private Const C_WK_TXTFILE_NM As String = "\wk_商品種別登録.txt"                                  ' ワークテキストファイル
    Private Const C_WK_EXP_TXTFILE_NM As String = "\wk_商品種別登録Exp.txt"                           ' ワークテキストファイル
    Private Const C_LST_EXP_MACRO_NM As String = "gSubMst_MakeExoprt"                           ' エクセル出力マクロ名
#End Region

#Region "変数"
    ''' <summary>
    ''' Filled by GetHinSyu on the worker thread and read back on the UI thread in
    ''' bgWorkerHyoji_RunWorkerCompleted. Each element's index equals its sheet row index when the
    ''' grid is filled.
    ''' </summary>
    Private m_hinSyuData As List(Of CLS_M62_HinSyu.gtypHinSyu)           ' 一覧データ
    Private m_clsHinSyu As CLS_M62_HinSyu                               ' M62_HinSyuデータクラス

    ''' <summary>
    ''' Row and column of the cell the overlay editor belongs to. ShowEditor and SetItiranCboList
    ''' set them; ResizeEditor, SetEditor, HideEditor and CellUpdateFromEditor read them.
    ''' </summary>
    Private m_curRow As Integer
    Private m_curCol As Integer
    ''' <summary>
    ''' The single input control currently laid over the grid, or Nothing when no cell is being
    ''' edited. HideEditor sets it back to Nothing after writing the value, so a second call does
    ''' nothing.
    ''' </summary>
    Private m_curEditor As Control

    ''' <summary>
    ''' Set True on MouseDown and cleared by Enter, EnterCell and LeaveCell. This lets
    ''' spdMaster_Enter tell a mouse click into the grid from keyboard focus arriving there.
    ''' </summary>
    Private m_SpdMouseDownFlg As Boolean = False                '一覧マウスダウン判定

    ''' <summary>
    ''' Column indexes copied from enmCol in SetSpdDefine. The editor and save routines use these
    ''' fields rather than the enum, so the two must agree.
    ''' </summary>
    Private m_chgCol As Integer                                 ' 変更区分列番号
    Private m_cdCol As Integer                                  ' コード列番号
    Private m_nmCol As Integer                                  ' 名称列番号
    Private m_rmCol As Integer                                  ' 略名列番号
    Private m_trkCol As Integer                                 ' 登録日時列番号

    ''' <summary>画面モード列挙(private)</summary>
    Private Enum MyMode                                         ' 画面モード列挙(private)
        ''' <summary>
        ''' Init means the list is shown with no edits, InitErr means loading failed and the grid
        ''' panel is hidden, and ItiranChanged means at least one edit exists.
        ''' </summary>
        Init = 0                                                    ' 初期表示
        InitErr                                                     ' 初期表示エラー
        ItiranChanged                                               ' 一覧入力状態
    End Enum
    Private m_mode As MyMode                                    ' 画面モード変数

    ''' <summary>
    ''' Rows whose trimmed code equals one of these get a plain text cell instead of a delete
    ''' checkbox when the list is loaded.
    ''' </summary>
    Private m_CantDeleteCd() As String = {"001", "002", "003"}    ' 削除不可のコード

    ''' <summary>
    ''' Export column definitions, cleared and rebuilt by CreateKoumokuList on each Excel export.
    ''' </summary>
    Private m_List As List(Of MstDef.gtypMstListKoumoku) = New List(Of MstDef.gtypMstListKoumoku)
#End Region

#Region "コンストラクタ"
    ''' <summary>
    ''' new
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()

        ' この呼び出しはデザイナーで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        '戻り変数
        Dim wkRtn As String = ""

        Try

            '変数初期化

            Me.Text = lblFrmTitle.Text

            lblSetumei.Text = ""
            m_curEditor = Nothing

            '権限設定
            m_kengenEdt = FK01_Kengen_CanEdit(-1)                          ' 編集権限
            ' The four flags read here decide, later on, which cells are editable, whether a blank
            ' entry row is offered and whether registering can be enabled. They are read once, at
            ' construction.
            m_kengenHyj = FK01_Kengen_CanSyokai(-1)                        ' 表示権限
            m_kengenAdd = FK01_Kengen_CanAdd(-1)                           ' 追加権限
            m_kengenDel = FK01_Kengen_CanDelete(-1)                        ' 削除権限

            ' At most one of the three m_canUse flags ends True, chosen by gunyKAIKEI_SOFT. They
            ' must be set before SetSpdDefine, which reads them to show or hide the paired account
            ' columns. CreateKoumokuList later exports only the pair whose flag is True.
            m_canUseYayoi = False
            m_canUseBugyo_i = False
            m_canUseDaijin = False

            If gunyKAIKEI_SOFT = FKDef.genmKaikeiSoft.Yayoi Then

                m_canUseYayoi = True

            ElseIf gunyKAIKEI_SOFT = FKDef.genmKaikeiSoft.Bugyo_i Then

                m_canUseBugyo_i = True

            ElseIf gunyKAIKEI_SOFT = FKDef.genmKaikeiSoft.Daijin Then

                m_canUseDaijin = True

            End If


            '画面サイズの設定
            Me.pnl1.SendToBack()
            ' SendToBack sets the docking order of the panels, and spdMaster, docked Fill below,
            ' then takes whatever space they leave.
            Me.pnlSetumei.SendToBack()
            Me.pnlFoot.SendToBack()
            Me.pnlTitle.SendToBack()

            Me.spdMaster.Dock = DockStyle.Fill

            'Spread定義
            If Me.SetSpdDefine() <> 0 Then
                ' A column setup failure ends construction here. SetSpdDefine has already shown
                ' its own message, so wkRtn stays empty and no second message appears.
                Exit Sub
            End If

            'クラス
            m_clsHinSyu = New CLS_M62_HinSyu(gcnnMain)              ' M62_HinSyuデータクラス

            '一覧データ
            m_hinSyuData = New List(Of CLS_M62_HinSyu.gtypHinSyu)

            '商品種別選択リスト作成共通処理
            Me.MakeSentakuList()

            ' 入力系は全部隠す。（表示フォーカス順番設定用）
            Me.cboItiranCombo.Visible = False
            Me.txtItiranCd.Visible = False
            Me.txtItiranNm.Visible = False
            Me.txtItiranRm.Visible = False
            Me.txtItiranJunjo.Visible = False
            Me.txtItiranYayoiKmk.Visible = False
            Me.txtItiranBugyo_i_Kmk.Visible = False
            Me.txtItiranDaijinKmk.Visible = False

            ' 入力文字
            Me.txtItiranCd.MaxLength = 3
            ' These limits also feed ShowSetumei's help text. For example, the name limit of 20 is
            ' shown as 10 full-width or 20 half-width characters.
            Me.txtItiranNm.MaxLength = 20
            Me.txtItiranRm.MaxLength = 4
            Me.txtItiranYayoiKmk.MaxLength = 24
            Me.txtItiranBugyo_i_Kmk.MaxLength = 4
            Me.txtItiranDaijinKmk.MaxLength = 4

        Catch ex As Exception
            '例外が発生した時
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            ' Errors are collected as text in wkRtn and shown in Finally. When an error is shown,
            ' DialogResult is also set to Abort.
            wkRtn = ex.Message + vbCrLf + vbCrLf + st.GetMethod.ReflectedType.ToString() + vbCrLf + st.GetMethod.Name
        Finally

            If wkRtn <> "" Then

                MessageBox.Show(wkRtn, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.DialogResult = DialogResult.Abort

            End If

        End Try


    End Sub
#End Region

#Region "イベント処理(Load、Closing)"

    Private Sub FRM_M62_001_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        '機能: Form load イベント
        '引数: I/ sender : コントロール自信
        '    : I/ e      : イベント
        '戻値: なし
        '機能説明:


        'ローカル変数
        Dim wkRtn As String = ""
        Dim wkValue As String = ""

        Try

            'アクティブ更新
            If FK01_UpdateActivePG(gstrPgID, Me.Handle, wkRtn) < 0 Then
                ' A negative return from FK01_UpdateActivePG stops Load before anything is
                ' restored or loaded. The Finally shows whatever message that call put in wkRtn.
                Exit Sub
            End If

            '  '画面の状態（最大/最小）
            If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "WindowState", wkValue) = 0 And wkValue <> "" Then
                ' A saved Maximized state is restored as is. A saved Minimized state restores
                ' nothing, so the form opens at its designer size. Any other state restores the
                ' four saved bounds; a non-numeric saved value makes CInt throw, and the Finally
                ' shows the error.
                If wkValue = CStr(FormWindowState.Maximized) Then
                    Me.WindowState = FormWindowState.Maximized
                ElseIf wkValue <> CStr(FormWindowState.Minimized) Then
                    '  '画面の状態（通常+サイズ/位置）
                    If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenWidth", wkValue) = 0 And wkValue <> "" Then
                        Me.Width = CInt(wkValue)
                    End If
                    If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenHeight", wkValue) = 0 And wkValue <> "" Then
                        Me.Height = CInt(wkValue)
                    End If
                    If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenTop", wkValue) = 0 And wkValue <> "" Then
                        Me.Top = CInt(wkValue)
                    End If
                    If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenLeft", wkValue) = 0 And wkValue <> "" Then
                        Me.Left = CInt(wkValue)
                    End If
                End If
            End If

            '一覧を表示
            Me.FncShowItiran()

        Catch ex As Exception
            '例外が発生した時
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            wkRtn = ex.Message + vbCrLf + vbCrLf + st.GetMethod.ReflectedType.ToString() + vbCrLf + st.GetMethod.Name
        Finally

            ' エラー時にメッセージを表示してから中止する
            If wkRtn <> "" Then


                MessageBox.Show(wkRtn, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

            End If
        End Try

    End Sub

    Private Sub FRM_M62_001_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        '機能: form closing イベント
        '引数: I/ sender : コントロール自信
        '    : I/ e      : キャンセル可否
        '戻値: なし
        '機能説明:


        '  ' 「登録」ボタンが使用可能の場合
        If btnF5.Enabled Then
            ' ユーザーに終了の確認をする
            If MessageBox.Show("終了してよろしいですか？", C_GAMEN_NAME, _
                MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No Then
                ' SubChangeMode enables btnF5 on entering ItiranChanged, so this question is asked
                ' once edits exist. Answering No cancels closing and puts the overlay back on the
                ' current cell, or on (0, Cd) when the row is negative.
                e.Cancel = True
                ' 入力コントロールに戻す
                If m_curRow < 0 Then
                    ShowEditor(0, enmCol.Cd)
                Else
                    ShowEditor(m_curRow, m_curCol)
                End If
                Exit Sub
            End If
        End If

        'ログ出力
        FK01_WriteOpeLog("終了", "")


        '画面の状態を保存
        Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "WindowState", CStr(Me.WindowState))
        '通常時のサイズと位置を保存
        Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenWidth", CStr(Me.Width))
        ' Width, Height, Top and Left are saved whatever the WindowState. Load reads them back
        ' only when the saved state is neither Maximized nor Minimized.
        Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenHeight", CStr(Me.Height))
        Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenTop", CStr(Me.Top))
        Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenLeft", CStr(Me.Left))

    End Sub
#End Region

#Region "画面初期設定"
    Private Sub FRM_M62_001_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown

    End Sub

    ''' <summary>
    ''' Configures spdMaster once: single-cell selection, R1C1 references, the five named cell
    ''' styles, and twenty columns whose labels, widths and visibility follow the m_canUse flags.
    ''' Returns RTN_OK, or RTN_ERR after showing the error when a style cannot be registered or an
    ''' exception occurs. The constructor stops when the result is not 0.
    ''' </summary>
    Private Function SetSpdDefine() As Integer
        '機能: Spread の初期設定
        '引数: なし
        '戻値: 0   - 正常
        '      0以外 - エラー
        '機能説明:

        '戻り変数
        Dim wkRtn As String = ""

        '関数名
        Const FUNCTION_NAME As String = ""

        '処理結果
        Dim rtnSts As Integer = RTN_ERR

        Try
            ' 
            ' スプレッドシートの設定
            ' 
            ' シートタブの表示
            spdMaster.TabStripPolicy = FarPoint.Win.Spread.TabStripPolicy.Always
            ' アクティブセルの外枠の設定
            SpdComm.SetFocusIndicator(spdMaster)
            ' スプレッドシートからの貼り付けモードを設定
            SpdComm.ChangeInputmap(spdMaster)
            ' セルの選択モード
            spdMaster.SelectionBlockOptions = SelectionBlockOptions.None
            ' セルアドレスの設定をＲ１Ｃ１方式に変更する
            spdMaster.ActiveSheet.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
            ' 選択モードやセルカウント演算を設定
            Dim SelModel As FarPoint.Win.Spread.Model.ISheetSelectionModel
            SelModel = spdMaster.ActiveSheet.Models.Selection
            SelModel.SelectionPolicy = FarPoint.Win.Spread.Model.SelectionPolicy.Single
            SelModel.SelectionUnit = FarPoint.Win.Spread.Model.SelectionUnit.Cell
            ' 操作モード
            spdMaster.ActiveSheet.OperationMode = OperationMode.Normal

            '
            'セルタイプ設定
            '

            '削除ボタン
            If SpdComm.AddNamedStyle_CheckBox(spdMaster, C_STYLENAME_DELCHK, wkRtn, False, _
                                              FarPoint.Win.Spread.CellHorizontalAlignment.Center, FarPoint.Win.Spread.CellVerticalAlignment.Center) <> 0 Then
                ' Exit Try leaves rtnSts at RTN_ERR. The Finally shows the wkRtn that the SpdComm
                ' helper filled by reference.
                Exit Try
            End If

            ' テキスト（左寄せ、編集可）
            If SpdComm.AddNamedStyle_Text(spdMaster, C_STYLENAME_TEXT, wkRtn, 255, True, _
                                          FarPoint.Win.Spread.CellHorizontalAlignment.Left, FarPoint.Win.Spread.CellVerticalAlignment.Center) <> 0 Then
                Exit Try
            End If

            ' テキスト（右寄せ、編集可）
            If SpdComm.AddNamedStyle_Text(spdMaster, C_STYLENAME_TEXT_RIGHT, wkRtn, 255, True, _
                                          FarPoint.Win.Spread.CellHorizontalAlignment.Right, FarPoint.Win.Spread.CellVerticalAlignment.Center) <> 0 Then
                Exit Try
            End If

            ' 年月日
            If SpdComm.AddNamedStyle_DateTime(spdMaster, C_STYLENAME_YMD, wkRtn, CellType.DateTimeFormat.LongDate, _
                                              True, FarPoint.Win.Spread.CellHorizontalAlignment.Center, FarPoint.Win.Spread.CellVerticalAlignment.Center) <> 0 Then
                Exit Try
            End If

            ' 数字
            If SpdComm.AddNamedStyle_Currency(spdMaster, C_STYLENAME_INTEGER, 0, 0, 999999999, False, wkRtn, True, True, True, _
                                          FarPoint.Win.Spread.CellHorizontalAlignment.Right, FarPoint.Win.Spread.CellVerticalAlignment.Center, FarPoint.Win.Spread.CellType.LeadingZero.Yes) <> 0 Then
                Exit Try
            End If

            ' Twenty columns match enmCol 0 to 19. RowCount starts at 0 and is set again when data
            ' arrives.
            With spdMaster.ActiveSheet

                ' 列数
                .ColumnCount = 20
                ' 行数(初期表示)
                .RowCount = 0


                '
                '非表示カラム
                '

                .Columns(enmCol.HenkoFlg).Visible = False                       ' 列：(0)変更フラグ 
                ' Hidden columns still carry data: HenkoFlg holds the change mark, and HinSyuBnr
                ' and SiyoKbn hold the codes behind the visible names.
                .Columns(enmCol.HinSyuBnr).Visible = False                      ' 列：(2)商品種別分類ｺｰﾄﾞ

                '
                '共通カラム
                '

                .Columns(enmCol.HinSyuBnrNm).Label = "商品種別分類"             ' 列：(3)商品種別分類
                .Columns(enmCol.HinSyuBnrNm).Width = 100
                .Columns(enmCol.Cd).Label = "ｺｰﾄﾞ"                              ' 列：(4)ｺｰﾄﾞ
                .Columns(enmCol.Cd).Width = 50
                .Columns(enmCol.Nm).Label = "名称"                              ' 列：(5)名称
                .Columns(enmCol.Nm).Width = 150
                .Columns(enmCol.Rm).Label = "略名"                              ' 列：(6)略名
                .Columns(enmCol.Rm).Width = 50

                .Columns(enmCol.SiyoKbn).Visible = False                        ' 列：(8)使用区分ｺｰﾄﾞ
                .Columns(enmCol.SiyoKbnNm).Label = "使用区分"                   ' 列：(9)使用区分
                .Columns(enmCol.SiyoKbnNm).Width = 100
                .Columns(enmCol.Junjo).Label = "表示順"                         ' 列：(7)表示順
                .Columns(enmCol.Junjo).Width = 70

                '
                ' 会計ソフトによって非表示にするカラム
                '
                .Columns(enmCol.YayoiKasiKmk).Visible = m_canUseYayoi                      ' 列：(10)弥生_貸方科目
                .Columns(enmCol.YayoiKasiHjo).Visible = m_canUseYayoi                      ' 列：(11)弥生_貸方補助科目

                ' Each pair of account columns is visible only when its m_canUse flag is True.
                ' Labels and widths are set only for the visible pair.
                If m_canUseYayoi Then

                    .Columns(enmCol.YayoiKasiKmk).Label = "弥生" & vbCrLf & "売上勘定科目"              ' 列：(10)弥生_貸方科目
                    .Columns(enmCol.YayoiKasiKmk).Width = 150
                    .Columns(enmCol.YayoiKasiHjo).Label = "弥生" & vbCrLf & "売上補助科目"              ' 列：(11)弥生_貸方補助科目
                    .Columns(enmCol.YayoiKasiHjo).Width = 150

                End If

                .Columns(enmCol.BugyoKasiKmk).Visible = m_canUseBugyo_i                      ' 列：(12)奉行_貸方科目
                .Columns(enmCol.BugyoKasiHjo).Visible = m_canUseBugyo_i                      ' 列：(13)奉行_貸方補助科目

                If m_canUseBugyo_i Then

                    .Columns(enmCol.BugyoKasiKmk).Label = "奉行" & vbCrLf & "売上勘定科目"              ' 列：(12)奉行_貸方科目
                    .Columns(enmCol.BugyoKasiKmk).Width = 100
                    .Columns(enmCol.BugyoKasiHjo).Label = "奉行" & vbCrLf & "売上補助科目"              ' 列：(13)奉行_貸方補助科目
                    .Columns(enmCol.BugyoKasiHjo).Width = 100

                End If

                .Columns(enmCol.DaijinKasiKmk).Visible = m_canUseDaijin                      ' 列：(14)大臣_貸方科目
                .Columns(enmCol.DaijinKasiHjo).Visible = m_canUseDaijin                      ' 列：(15)大臣_貸方補助科目

                If m_canUseDaijin Then

                    .Columns(enmCol.DaijinKasiKmk).Label = "大臣" & vbCrLf & "売上勘定科目"              ' 列：(14)大臣_貸方科目
                    .Columns(enmCol.DaijinKasiKmk).Width = 100
                    .Columns(enmCol.DaijinKasiHjo).Label = "大臣" & vbCrLf & "売上補助科目"             ' 列：(15)大臣_貸方補助科目
                    .Columns(enmCol.DaijinKasiHjo).Width = 100

                End If


                .Columns(enmCol.TrkYmd).Label = "登録日時"                           ' 列：(16)登録日時
                .Columns(enmCol.TrkYmd).Width = 150
                .Columns(enmCol.MntYmd).Label = "更新日時"                           ' 列：(17)更新日時
                .Columns(enmCol.MntYmd).Width = 150
                .Columns(enmCol.Inpman).Label = "入力担当者"                         ' 列：(18)入力担当者
                .Columns(enmCol.Inpman).Width = 95
                .Columns(enmCol.Cnter).Label = "更新回数"                            ' 列：(19)更新回数
                .Columns(enmCol.Cnter).Width = 65


                '列番号設定
                m_chgCol = enmCol.HenkoFlg
                m_cdCol = enmCol.Cd
                m_nmCol = enmCol.Nm
                m_rmCol = enmCol.Rm
                m_trkCol = enmCol.TrkYmd

            End With

            rtnSts = RTN_OK

        Catch ex As Exception
            '例外が発生した時
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            wkRtn = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString() & vbCrLf & st.GetMethod.Name
        Finally

            ' エラー時にメッセージを表示してから中止する
            If wkRtn <> "" Then

                MessageBox.Show(wkRtn, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)


            End If

        End Try

        Return rtnSts

    End Function

    ''' <summary>
    ''' Applies the standard edit locks to rows PI_FirstRow through PI_LastRow. The new-or-stored
    ''' decision and the permission check come from PI_FirstRow's TrkYmd alone, so callers pass a
    ''' single row or a run of rows of the same kind. Returns RTN_OK, or RTN_ERR with PO_ErrMsg
    ''' filled on an exception.
    ''' </summary>
    Private Function SetSpdCellLock(ByVal PI_FirstRow As Integer, _
                                    ByVal PI_LastRow As Integer, _
                                    ByRef PO_ErrMsg As String) As Integer
        '機能: 入力制御
        '引数: PI_FirstRow, PI_LastRow, 
        '      PO_ErrMsg             - (O)   エラーメッセージ
        '戻値: 0   - 正常
        '      0以外 - エラー
        '機能説明:

        '戻り変数
        Dim rtnSts As Integer = RTN_ERR

        Try

            PO_ErrMsg = ""

            ' 一覧の指定した行について入力可・不可判断、色を設定する

            ' 新規登録行で追加権限がある場合 又は 登録済み行で修正権限がある場合
            If (m_kengenAdd And Me.spdMaster.ActiveSheet.Cells(PI_FirstRow, enmCol.TrkYmd).Text = "") Or _
                (m_kengenEdt And Me.spdMaster.ActiveSheet.Cells(PI_FirstRow, enmCol.TrkYmd).Text <> "") Then
                ' Example: a new row with the add flag set gets columns 0 to 19 editable, then
                ' TrkYmd to Cnter (16 to 19) locked. A stored row with the edit flag also has
                ' HinSyuBnrNm and Cd locked.
                SetCellState(spdMaster.ActiveSheet, PI_FirstRow, 0, PI_LastRow, _
                             Me.spdMaster.ActiveSheet.ColumnCount - 1, genmCellState.Editable_NoSkip)


                ' 登録済みの行はキー項目を編集禁止
                If Me.spdMaster.ActiveSheet.Cells(PI_FirstRow, enmCol.TrkYmd).Text <> "" Then
                    SetCellState(spdMaster.ActiveSheet, PI_FirstRow, enmCol.HinSyuBnrNm, PI_FirstRow, enmCol.HinSyuBnrNm, genmCellState.UnEditable_Skip)          ' 商品種別分類
                    SetCellState(spdMaster.ActiveSheet, PI_FirstRow, enmCol.Cd, PI_LastRow, enmCol.Cd, genmCellState.UnEditable_Skip)           ' ｺｰﾄﾞ
                End If
                ' 登録日時	、更新日時、入力担当者、更新回数は，全行編集禁止設定
                SetCellState(spdMaster.ActiveSheet, PI_FirstRow, enmCol.TrkYmd, PI_LastRow, enmCol.Cnter, genmCellState.UnEditable_Skip)

            Else
                ' それ以外の場合(修正権がない、新規登録権限がない)は全て編集禁止
                SetCellState(spdMaster.ActiveSheet, PI_FirstRow, 0, PI_LastRow, _
                             Me.spdMaster.ActiveSheet.ColumnCount - 1, genmCellState.UnEditable_Skip)
            End If


            rtnSts = RTN_OK


        Catch ex As Exception
            '例外時処理
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString() & vbCrLf & st.GetMethod.Name

        End Try

        Return rtnSts

    End Function

    ''' <summary>
    ''' Sets the footer button states for a mode and records the mode in m_mode. InitErr hides pnl1
    ''' and disables F5 to F11, and Init enables only F6 and F10. ItiranChanged only turns F5 on,
    ''' when any of the add, edit or delete flags is set, and leaves the other buttons as they were.
    ''' Any other value shows a parameter error but is still stored.
    ''' </summary>
    Private Sub SubChangeMode(ByVal PI_Mode As MyMode)
        '機能: 入力系の画面モードを設定する
        '引数: PI_Mode - (I)設定するモード
        '戻値: なし
        '機能説明:

        Dim wkRtnMsg As String = ""

        Try

            Select Case PI_Mode

                ' 初期表示エラー
                Case MyMode.InitErr

                    ' 一覧部分を非表示にする
                    Me.pnl1.Visible = False

                    ' フッタボタンの使用可能状態を設定
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)      ' 登録
                    ' F5 is out of use in both Init and InitErr, so registering is offered only
                    ' after SubChangeMode(ItiranChanged).
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)      ' 取消
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)      ' 未使用
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)      ' 未使用
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)      ' 未使用
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)     ' エクセル
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)     ' 戻る

                ' 初期表示
                Case MyMode.Init

                    ' フッタボタンの使用可能状態を設定
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)      ' 登録
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.CanUse)        ' 取消
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)      ' 未使用
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)      ' 未使用
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)      ' 未使用
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.CanUse)       ' エクセル
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)      ' 戻る


                ' 一覧入力状態
                Case MyMode.ItiranChanged

                    ' フッタボタンの使用可能状態を設定
                    If m_kengenAdd Or m_kengenEdt Or m_kengenDel Then

                        SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.CanUse)        ' 登録
                    End If

                Case Else

                    wkRtnMsg = "入力パラメータが不正です。" & vbCrLf _
                                & "PI_Mode = " & PI_Mode & "  " & "SubChangeModeプロシージャ"

            End Select

            ' モードを記憶
            m_mode = PI_Mode

        Catch ex As Exception
            '例外発生時
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            wkRtnMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString() & vbCrLf & st.GetMethod.Name
        Finally
            If wkRtnMsg <> "" Then
                MessageBox.Show(wkRtnMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

#End Region

#Region "一覧表示"
    ''' <summary>
    ''' Starts an asynchronous reload: clears the help text and all rows, locks the form with a wait
    ''' cursor and progress animation, and starts bgWorkerHyoji. A return of RTN_OK means the worker
    ''' was started, not that data was loaded. bgWorkerHyoji_RunWorkerCompleted unlocks the form
    ''' again, or the Catch here does when starting throws, for example because RunWorkerAsync is
    ''' called while the worker is still busy.
    ''' </summary>
    Private Function FncShowItiran() As Integer
        '機能：一覧を表示
        '引数: なし
        '戻値：0=正常/-255=エラー
        '機能説明:

        '戻り変数
        Dim wkRtn As String = ""

        '関数の戻り
        Dim intRtn As Integer = RTN_ERR

        Try

            '一覧エリア初期化
            Me.lblSetumei.Text = ""

            ' コントロールの使用可否
            Me.Enabled = False
            ' プログレスバー表示
            Me.Cursor = Cursors.WaitCursor
            Me.Ani_ProgressRev1.StartDsp()

            '一覧を取得
            spdMaster.ActiveSheet.RowCount = 0
            bgWorkerHyoji.RunWorkerAsync()

            '成功で戻る
            intRtn = RTN_OK

        Catch ex As Exception
            '例外発生時
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            wkRtn = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString() & vbCrLf & st.GetMethod.Name

            ' コントロールの使用可否
            Me.Enabled = True
            ' プログレスバー表示
            Me.Cursor = Cursors.Default
            Me.Ani_ProgressRev1.EndDsp()

        Finally
            If wkRtn <> "" Then
                MessageBox.Show(wkRtn, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' エラー時の画面表示モードを設定
                SubChangeMode(MyMode.InitErr)
            End If
        End Try

        Return intRtn

    End Function

    ''' <summary>
    ''' Runs on the worker thread and only fills m_hinSyuData; no grid cell is touched here.
    ''' e.Result stays RTN_ERR unless GetHinSyu returns a value not below RTN_OK, and the completion
    ''' handler reads that result.
    ''' </summary>
    Private Sub bgWorkerHyoji_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bgWorkerHyoji.DoWork
        '
        ' 機能：一覧表示:本処理
        '
        ' 返り値   : なし
        ' 機能説明 : 本処理をバックグラウンドで動かす

        '戻り値

        Dim wkRtn As String = ""

        Try

            e.Result = RTN_ERR

            If m_clsHinSyu.GetHinSyu(m_hinSyuData, wkRtn) < RTN_OK Then
                Exit Try
            End If

            e.Result = RTN_OK

        Catch ex As Exception
            '例外発生時
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            wkRtn = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString() & vbCrLf & st.GetMethod.Name
        Finally
            '最後に必ず通るところ

            ' エラー時にメッセージを表示してから中止する
            If wkRtn <> "" Then
                MessageBox.Show(wkRtn, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Sub

    Private Sub bgWorkerHyoji_ProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles bgWorkerHyoji.ProgressChanged
        '
        ' 機能：一覧表示:本処理プログレス
        '
        ' 返り値   : なし
        ' 機能説明 : 本処理の途中状況を一覧に反映する
    End Sub

    ''' <summary>
    ''' Runs on the UI thread once loading finishes. On failure it switches to InitErr. Otherwise it
    ''' copies m_hinSyuData into the sheet, applies the permission locks, appends the blank entry
    ''' row, unlocks the form and opens the first row's name cell, then switches to Init mode.
    ''' </summary>
    Private Sub bgWorkerHyoji_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgWorkerHyoji.RunWorkerCompleted
        '機能：一覧表示:本処理完了イベント
        '引数：  in sender  : コントロール自信
        '　　：  in e      : キャンセル可否
        '戻値：なし
        '機能説明:

        '戻り値

        Dim wkRtn As String = ""

        Try

            ' RTN_ERR here means GetHinSyu failed or threw in DoWork. The grid stays empty and the
            ' panel is hidden by InitErr.
            If CInt(e.Result) < RTN_OK Then
                ' エラー時の画面表示モードを設定
                SubChangeMode(MyMode.InitErr)
                Exit Try
            End If

            ' With neither the view flag nor the edit flag, no rows are shown. SpdAddRow below
            ' still runs, though, and can offer an entry row when the add flag is set.
            If Not m_kengenHyj And Not m_kengenEdt Then
                MessageBox.Show("権限がないのでデータを表示できません", C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Else

                ' 一覧表示
                With Me.spdMaster.ActiveSheet

                    '列数
                    .ColumnCount = 20
                    ' 行数
                    .RowCount = m_hinSyuData.Count

                    'データがゼロ件でない場合
                    If .RowCount <> 0 Then

                        ' チェックボックス・文字列・数字設定
                        .Cells(0, enmCol.DelBtn, .RowCount - 1, enmCol.DelBtn).StyleName = C_STYLENAME_DELCHK
                        ' Styles go on as a broad block and are then overridden for narrower
                        ' ranges. Text covers columns 2 to 19, after which Junjo and Cnter become
                        ' numeric and two of the account pairs are restyled right-aligned.
                        .Cells(0, enmCol.HinSyuBnr, .RowCount - 1, .ColumnCount - 1).StyleName = C_STYLENAME_TEXT
                        .Cells(0, enmCol.Junjo, .RowCount - 1, enmCol.Junjo).StyleName = C_STYLENAME_INTEGER
                        .Cells(0, enmCol.Cnter, .RowCount - 1, enmCol.Cnter).StyleName = C_STYLENAME_INTEGER


                        ' 会計ソフトによって非表示にするカラム
                        .Cells(0, enmCol.BugyoKasiKmk, .RowCount - 1, enmCol.BugyoKasiHjo).StyleName = C_STYLENAME_TEXT_RIGHT
                        .Cells(0, enmCol.DaijinKasiKmk, .RowCount - 1, enmCol.DaijinKasiHjo).StyleName = C_STYLENAME_TEXT_RIGHT

                        ' 行ループ
                        For i As Integer = 0 To m_hinSyuData.Count - 1

                            ' 削除不可コードの処理
                            For j As Integer = 0 To m_CantDeleteCd.Length - 1
                                ' A row whose trimmed code is in m_CantDeleteCd has its delete
                                ' cell restyled as text and marked uneditable, so no checkbox is
                                ' drawn there. Exit For stops after the first match.
                                If m_hinSyuData(i).CD.Trim() = m_CantDeleteCd(j).Trim Then
                                    .Cells(i, enmCol.DelBtn).StyleName = C_STYLENAME_TEXT
                                    SetCellState(spdMaster.ActiveSheet, i, enmCol.DelBtn, genmCellState.UnEditable_Skip)
                                    Exit For
                                End If
                            Next

                            '商品種別選択
                            .Cells(i, enmCol.HinSyuBnr).Text = CStr(m_hinSyuData(i).HIN_SYU_BNR)
                            ' The visible name is looked up from the code in the list built by
                            ' MakeSentakuList, while the code itself goes to the hidden column on
                            ' its left.
                            .Cells(i, enmCol.HinSyuBnrNm).Text = MstDef.GetValListNm(m_listHinSyuBnr, m_hinSyuData(i).HIN_SYU_BNR)

                            'コード
                            .Cells(i, enmCol.Cd).Text = Trim$(m_hinSyuData(i).CD)
                            '名称
                            .Cells(i, enmCol.Nm).Text = Trim$(m_hinSyuData(i).NM)
                            '略名
                            .Cells(i, enmCol.Rm).Text = Trim$(m_hinSyuData(i).RM)
                            '使用区分
                            .Cells(i, enmCol.SiyoKbn).Text = CStr(m_hinSyuData(i).SIYO_KBN)
                            .Cells(i, enmCol.SiyoKbnNm).Text = MstDef.GetValListNm(m_listHinSyuSiyo, m_hinSyuData(i).SIYO_KBN)
                            '表示順
                            .Cells(i, enmCol.Junjo).Value = m_hinSyuData(i).JUNJO

                            ' 会計ソフトによって非表示にするカラム
                            '科目
                            .Cells(i, enmCol.YayoiKasiKmk).Text = Trim$(m_hinSyuData(i).YAYOI_KASI_KMK)
                            '補助科目
                            .Cells(i, enmCol.YayoiKasiHjo).Text = Trim$(m_hinSyuData(i).YAYOI_KASI_HJO)
                            '科目(奉行i)
                            .Cells(i, enmCol.BugyoKasiKmk).Text = Trim$(m_hinSyuData(i).BUGYO_KASI_KMK)
                            '補助科目(奉行i)
                            .Cells(i, enmCol.BugyoKasiHjo).Text = Trim$(m_hinSyuData(i).BUGYO_KASI_HJO)
                            '科目
                            .Cells(i, enmCol.DaijinKasiKmk).Text = Trim$(m_hinSyuData(i).DAIJIN_KASI_KMK)
                            '補助科目
                            .Cells(i, enmCol.DaijinKasiHjo).Text = Trim$(m_hinSyuData(i).DAIJIN_KASI_HJO)

                            '登録日時
                            .Cells(i, enmCol.TrkYmd).Text = m_hinSyuData(i).TRK_YMD
                            '更新日時
                            .Cells(i, enmCol.MntYmd).Text = m_hinSyuData(i).MNT_YMD
                            '入力担当者
                            .Cells(i, enmCol.Inpman).Text = m_hinSyuData(i).INPMAN
                            '更新回数
                            .Cells(i, enmCol.Cnter).Value = m_hinSyuData(i).CNTER

                        Next

                        ' 削除権限がある場合は、保存行すべて編集可
                        If m_kengenDel Then
                            ' Delete cells on loaded rows follow the delete flag: Editable_Skip
                            ' when it is set, UnEditable_Skip otherwise.
                            SetCellState(Me.spdMaster.ActiveSheet, 0, enmCol.DelBtn, .RowCount - 1, enmCol.DelBtn, genmCellState.Editable_Skip)
                        Else
                            SetCellState(Me.spdMaster.ActiveSheet, 0, enmCol.DelBtn, .RowCount - 1, enmCol.DelBtn, genmCellState.UnEditable_Skip)

                        End If


                        ' 修正権限がある場合
                        If m_kengenEdt Then

                            ' 一覧全体に対して 編集可／不可、カーソルスキップ設定
                            ' 商品種別分類、コードは入力不可・スキップ
                            SetCellState(Me.spdMaster.ActiveSheet, 0, 0, .RowCount - 1, .ColumnCount - 1, genmCellState.Editable_NoSkip)
                            ' When the edit flag is set, the whole sheet is first made editable,
                            ' which also reopens the delete column. That column is locked again
                            ' here when the delete flag is missing, and HinSyuBnrNm and Cd are
                            ' then locked on every loaded row.
                            If Not m_kengenDel Then
                                SetCellState(Me.spdMaster.ActiveSheet, 0, enmCol.DelBtn, .RowCount - 1, enmCol.DelBtn, genmCellState.UnEditable_Skip)
                            End If
                            SetCellState(Me.spdMaster.ActiveSheet, 0, enmCol.HinSyuBnrNm, .RowCount - 1, enmCol.HinSyuBnrNm, genmCellState.UnEditable_Skip)
                            SetCellState(Me.spdMaster.ActiveSheet, 0, enmCol.Cd, .RowCount - 1, enmCol.Cd, genmCellState.UnEditable_Skip)

                            ' 1行ずつ編集禁止セル設定
                            For rowIndex As Integer = 0 To Me.spdMaster.ActiveSheet.RowCount - 1

                                ' Codes 001 and 002 also lock their SiyoKbnNm cell, so their usage
                                ' setting cannot be changed from the grid. Other codes keep that
                                ' cell editable.
                                Select Case Me.spdMaster.ActiveSheet.Cells(rowIndex, enmCol.Cd).Text

                                    Case "001"

                                        SetCellState(Me.spdMaster.ActiveSheet, rowIndex, enmCol.SiyoKbnNm, genmCellState.UnEditable_Skip)        ' 使用区分

                                    Case "002"
                                        ' 入力不可、かつカーソルスキップの項目
                                        SetCellState(Me.spdMaster.ActiveSheet, rowIndex, enmCol.SiyoKbnNm, genmCellState.UnEditable_Skip)        ' 使用区分

                                End Select

                            Next

                            ' 登録日時	、更新日時、入力担当者、更新回数は，全行編集禁止設定
                            SetCellState(Me.spdMaster.ActiveSheet, 0, enmCol.TrkYmd, .RowCount - 1, enmCol.Cnter, genmCellState.UnEditable_Skip)

                        Else

                            ' 一覧全体に対して編集禁止
                            SetCellState(Me.spdMaster.ActiveSheet, 0, 0, .RowCount - 1, .ColumnCount - 1, genmCellState.UnEditable_Skip)

                        End If

                    End If

                End With

            End If

            ' 行追加
            If SpdAddRow() < RTN_OK Then
                ' When SpdAddRow fails, it has already shown its message. The Finally still
                ' unlocks the form, but the mode is not switched to Init.
                Exit Try
            End If


            ' コントロールの使用可否
            Me.Enabled = True
            ' プログレスバー非表示
            Me.Cursor = Cursors.Default
            Me.Ani_ProgressRev1.EndDsp()

            ' Activating (0, Rm) at top-left and then (0, DelBtn) with Nearest leaves the sheet
            ' scrolled to its first row and leftmost columns. ShowEditor then puts the overlay on
            ' row 0's name cell.
            If Me.spdMaster.ActiveSheet.RowCount > 0 Then
                ' 先頭にスクロール
                Me.spdMaster.ActiveSheet.SetActiveCell(0, enmCol.Rm)
                Me.spdMaster.ShowActiveCell(VerticalPosition.Top, HorizontalPosition.Left)
                Me.spdMaster.ActiveSheet.SetActiveCell(0, enmCol.DelBtn)
                Me.spdMaster.ShowActiveCell(VerticalPosition.Nearest, HorizontalPosition.Nearest)

                ' 1行目を選択
                ShowEditor(0, enmCol.Nm)
            End If

            ' 通常画面表示モードを設定
            SubChangeMode(MyMode.Init)

        Catch ex As Exception
            '例外発生時
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            wkRtn = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString() & vbCrLf & st.GetMethod.Name
        Finally

            ' コントロールの使用可否
            Me.Enabled = True
            ' プログレスバー非表示
            Me.Cursor = Cursors.Default
            Me.Ani_ProgressRev1.EndDsp()

            ' エラー時にメッセージを表示してから中止する
            If wkRtn <> "" Then
                MessageBox.Show(wkRtn, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Sub

#End Region

#Region "一覧スプレッドメニュー"

#Region "一覧ボタンクリックイベント"

    ''' <summary>
    ''' Fires when a cell button or checkbox is clicked; only DelBtn cells get the checkbox style.
    ''' SetLineBackColor re-reads that row's checkbox before the form switches to ItiranChanged.
    ''' Checking a delete box does not set HenkoFlg, because KousinHinSyu reads the checkbox itself.
    ''' </summary>
    Private Sub spdMaster_ButtonClicked(sender As Object, e As EditorNotifyEventArgs) Handles spdMaster.ButtonClicked
        '機能: ButtonClicked イベント
        '引数: I/ sender : コントロール自信
        '    : I/ e      : イベント
        '戻値: なし
        '機能説明:
        SetLineBackColor(e.Row)
        SubChangeMode(MyMode.ItiranChanged)

    End Sub
#End Region

#Region "一覧スクロール、サイズ変更に対応（リサイズ）"

    ''' <summary>
    ''' Column width, row height and scroll changes all move the cell under the overlay, so each of
    ''' these handlers calls ResizeEditor to keep the editor aligned with its cell.
    ''' </summary>
    Private Sub spdMaster_ColumnWidthChanged(ByVal sender As Object, ByVal e As ColumnWidthChangedEventArgs) Handles spdMaster.ColumnWidthChanged
        '機能: カラムの幅が変更された時発生します。
        '引数: I/ sender : コントロール自信
        '    : I/ e      : イベント
        '戻値: なし
        '機能説明:
        ResizeEditor()
    End Sub

    Private Sub spdMaster_RowHeightChanged(ByVal sender As Object, ByVal e As RowHeightChangedEventArgs) Handles spdMaster.RowHeightChanged
        '機能: 行の高さが変更された時発生します。
        '引数: I/ sender : コントロール自信
        '    : I/ e      : イベント
        '戻値: なし
        '機能説明:
        ResizeEditor()
    End Sub

    ''' <summary>
    ''' When focus reaches the grid other than by a mouse click, it is passed on to the visible
    ''' overlay so typing goes into the editor. A mouse click leaves focus in the grid. The flag is
    ''' cleared afterwards so the next entry is judged afresh.
    ''' </summary>
    Private Sub spdMaster_Enter(ByVal sender As Object, ByVal e As EventArgs) Handles spdMaster.Enter
        '機能: スプレッドにフォーカスが移った時発生します。
        '引数: I/ sender : コントロール自信
        '    : I/ e      : イベント
        '戻値: なし
        '機能説明: マウス操作以外でフォーカスが移った場合は入力コントロールへ移動する
        If Not m_SpdMouseDownFlg AndAlso m_curEditor IsNot Nothing AndAlso m_curEditor.Visible AndAlso m_curEditor.Enabled Then
            Me.ActiveControl = m_curEditor
        End If
        m_SpdMouseDownFlg = False
        ShowSetumei(m_curRow, m_curCol)
    End Sub

    ''' <summary>
    ''' Every cell activation, whether by mouse or by code, reopens the overlay on that cell through
    ''' ShowEditor.
    ''' </summary>
    Private Sub spdMaster_EnterCell(ByVal sender As Object, ByVal e As EnterCellEventArgs) Handles spdMaster.EnterCell
        '機能: セルがアクティブになった時発生します。
        '引数: I/ sender : コントロール自信
        '    : I/ e      : イベント
        '戻値: なし
        '機能説明:
        m_SpdMouseDownFlg = False
        ShowEditor(e.Row, e.Column)
    End Sub

    Private Sub spdMaster_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles spdMaster.KeyDown
        '機能: スプレッドでキーが押された時発生します。
        '引数: I/ sender : コントロール自信
        '    : I/ e      : イベント
        '戻値: なし
        '機能説明:
        FncItiranKeyDown(sender, e)
    End Sub

    ''' <summary>
    ''' Leaving a cell writes the overlay's value back to the cell it belonged to and hides the
    ''' overlay before another cell is opened.
    ''' </summary>
    Private Sub spdMaster_LeaveCell(ByVal sender As Object, ByVal e As LeaveCellEventArgs) Handles spdMaster.LeaveCell
        '機能: セルからフォーカスが外れた時発生します。
        '引数: I/ sender : コントロール自信
        '    : I/ e      : イベント
        '戻値: なし
        '機能説明:
        m_SpdMouseDownFlg = False
        HideEditor(True)
    End Sub

    Private Sub spdMaster_LeftChange(ByVal sender As Object, ByVal e As LeftChangeEventArgs) Handles spdMaster.LeftChange
        '機能: カラムのスクロールが終了した時に発生します。
        '引数: I/ sender : コントロール自信
        '    : I/ e      : イベント
        '戻値: なし
        '機能説明:
        If m_curEditor IsNot Nothing Then
            ' Frozen columns do not move when the sheet scrolls sideways, so the overlay is
            ' realigned only when its column lies past them.
            If m_curCol >= spdMaster.ActiveSheet.FrozenColumnCount Then
                ResizeEditor()
            End If
        End If
    End Sub

    Private Sub spdMaster_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles spdMaster.MouseDown
        '機能: スプレッド上でマウスボタンが押された時発生します。
        '引数: I/ sender : コントロール自信
        '    : I/ e      : イベント
        '戻値: なし
        '機能説明:
        m_SpdMouseDownFlg = True
    End Sub

    Private Sub spdMaster_TopChange(ByVal sender As Object, ByVal e As TopChangeEventArgs) Handles spdMaster.TopChange
        '機能: 行のスクロールが終了した時に発生します。
        '引数: I/ sender : コントロール自信
        '    : I/ e      : イベント
        '戻値: なし
        '機能説明:
        If m_curEditor IsNot Nothing Then
            ' Frozen rows do not move when the sheet scrolls vertically, so the overlay is
            ' realigned only when its row lies past them.
            If m_curRow >= spdMaster.ActiveSheet.FrozenRowCount Then
                ResizeEditor()
            End If
        End If
    End Sub

#End Region

#Region "入力コントロールの表示処理"

    ''' <summary>
    ''' Moves editing to the cell (PI_Row, PI_Col) by making it active and scrolling it into view.
    ''' Returns with no editor when the row's permission flag is missing or when a stored row's code
    ''' cell is chosen. Otherwise SetEditor picks the control, which gets the cell text and is sized
    ''' over the cell and focused. Out-of-range positions are ignored, and the Finally focuses the
    ''' editor if one was set, otherwise the grid.
    ''' </summary>
    Private Sub ShowEditor(ByVal PI_Row As Integer, ByVal PI_Col As Integer)
        '機能: スプレッドシートのセルにコントロールを貼り付け
        '引数: PI_Row - 行
        '    : PI_Col - 列
        '戻値: なし
        '機能説明:

        Dim wkMsg As String = ""

        Try

            ' 範囲外・存在しない項目の場合は何もしない
            If PI_Row < 0 _
                Or spdMaster.ActiveSheet.RowCount <= PI_Row _
                Or PI_Col < 0 _
                Or spdMaster.ActiveSheet.ColumnCount <= PI_Col Then
                Exit Sub
            End If

            ' 移動先のセルと, 現在入力コントロールが貼りつけてあるセルが異なる場合は,
            ' 入力コントロールに関するの更新処理を行う.
            If Not (m_curCol = PI_Col And m_curRow = PI_Row) Then
                ' 右下に説明文を表示する
                m_curCol = PI_Col
                ' m_curRow and m_curCol are updated before SetEditor runs, because SetEditor reads
                ' these fields rather than taking parameters. The help text is refreshed only when
                ' the cell actually changes.
                m_curRow = PI_Row
                ShowSetumei(PI_Row, PI_Col)
            End If


            ' スプレッドシートの選択範囲は、この時点で対象のセル１つのみに設定されます。
            m_curEditor = Nothing
            ' m_curEditor is cleared first, so any early exit below leaves no editor recorded for
            ' the new cell.
            spdMaster.ActiveSheet.SetActiveCell(PI_Row, PI_Col)

            'アクティブセルを表示
            spdMaster.ShowActiveCell(VerticalPosition.Nearest, HorizontalPosition.Nearest)

            ' 新規行か登録済み行かによって、処理権限を確認してから
            ' スプレッドシート上に貼り付ける入力コントロールを決定します
            If spdMaster.ActiveSheet.Cells(PI_Row, m_trkCol).Text = "" Then
                ' A blank TrkYmd means an unsaved row, which needs the add flag to be edited. A
                ' stored row needs the edit flag and never gets an editor on its code cell.
                If Not m_kengenAdd Then
                    '追加権限が無いときは終了

                    Exit Sub
                End If
            Else
                If Not m_kengenEdt Then
                    '修正権限が無いときは終了
                    Exit Sub
                End If
                '登録済み行のコードはエディタ設置せず終了
                If PI_Col = m_cdCol Then
                    Exit Sub
                End If

            End If
            '入力コントロールの判定
            SetEditor()

            ' 貼り付ける入力コントロールが決まったら、該当コントロールにスプレッドシートの値を設定する
            If m_curEditor Is Nothing Then
                Exit Sub
            End If

            If TypeOf (m_curEditor) IsNot GcComboBox Then
                ' Combo boxes get no text here, because SetItiranCboList has already selected the
                ' item matching the hidden code cell.
                m_curEditor.Text = spdMaster.ActiveSheet.Cells(PI_Row, PI_Col).Text
            End If

            'セルの左上座標を基準に貼り付けコントロールの再配置
            'rangeの型はRectangle
            Dim range As Rectangle = SpdComm.GetCellRectangle(spdMaster, _
                                                              spdMaster.ActiveSheet, PI_Row, PI_Col)
            ' The overlay sits 2 pixels inside the cell on every side. A cell at Left 100, Top 40,
            ' sized 150 by 20, gives an editor at 102, 42 sized 146 by 16.
            m_curEditor.Top = range.Top + 2
            m_curEditor.Left = range.Left + 2

            'セルの幅・高さに±2の誤差を考慮
            m_curEditor.Width = range.Width - 4
            m_curEditor.Height = range.Height - 4

            ' 準備した入力コントロールを前面に持ってきて表示する
            m_curEditor.BringToFront()
            m_curEditor.Show()

            ' Focus goes to the overlay so that keys typed next reach it and are routed through
            ' txtItiran_KeyDown.
            Me.ActiveControl = m_curEditor

        Catch ex As Exception
            '例外発生時
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            wkMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString() & vbCrLf & st.GetMethod.Name
        Finally
            If wkMsg <> "" Then
                MessageBox.Show(wkMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            If m_curEditor IsNot Nothing Then
                Me.ActiveControl = m_curEditor
            Else
                Me.ActiveControl = spdMaster
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Re-fits the overlay to the current cell after scrolling or resizing. A cell rectangle with
    ''' Left or Top at or below 0 is treated as out of view, and the editor is written back and
    ''' hidden. When no editor exists, the cell is reopened through ShowEditor, which brings the
    ''' overlay back once the cell is visible again.
    ''' </summary>
    Private Sub ResizeEditor()
        '機能: スプレッドのスクロール位置、列の幅・高さの
        '      変更に応じてコントロールのサイズ、位置を変更する
        '引数: なし
        '戻値: なし
        '機能説明:

        'セルの左上座標を基準に貼り付けコントロールの再配置
        'rangeの型はRectangle
        Dim range As Rectangle = SpdComm.GetCellRectangle(spdMaster, _
                                                          spdMaster.ActiveSheet, m_curRow, m_curCol)

        ' 指定されたセルが画面外にある場合は入力コントロールを隠す
        If range.Left <= 0 Or range.Top <= 0 Then
            HideEditor()
            Exit Sub
        End If

        'm_curEditor = Nothingの場合の処理判定
        If m_curEditor Is Nothing Then
            ShowEditor(m_curRow, m_curCol)
            Exit Sub
        End If


        m_curEditor.Top = range.Top + 2
        m_curEditor.Left = range.Left + 2
        m_curEditor.Width = range.Width - 4
        m_curEditor.Height = range.Height - 4

    End Sub

    ''' <summary>
    ''' Chooses m_curEditor for m_curRow and m_curCol by column, or Nothing when the cell is locked
    ''' or has no editor: the hidden columns, DelBtn and columns 16 to 19. Both combo columns share
    ''' cboItiranCombo, refilled per cell by SetItiranCboList, and each account column pair shares
    ''' one text box.
    ''' </summary>
    Private Sub SetEditor()
        '機能: m_curRow, m_curCol について, 入力に適したコントロールを設定する
        '引数: なし
        '戻値: なし
        '機能説明: セルの編集可否を調べ、列ごとに使用するコントロールを設定する

        If SpdComm.GetCellState_Editable(spdMaster.ActiveSheet, m_curRow, m_curCol) = False Then
            ' 編集不可能なセルには表示コントロールも使わせない
            m_curEditor = Nothing
            Exit Sub
        End If

        Select Case m_curCol

            Case enmCol.HinSyuBnrNm

                ' 商品種別選択
                SetItiranCboList(m_curRow, m_curCol)
                m_curEditor = Me.cboItiranCombo

                'キー項目変更不可
            Case enmCol.Cd
                ' 新規行のみ
                If spdMaster.ActiveSheet.Cells(m_curRow, enmCol.TrkYmd).Text = "" Then
                    ' The code editor is offered only on new rows, with IME disabled to match the
                    ' half-width entry described in ShowSetumei. Names and abbreviations switch
                    ' IME to Hiragana instead.
                    Me.txtItiranCd.ImeMode = ImeMode.Disable
                    m_curEditor = Me.txtItiranCd
                Else
                    m_curEditor = Nothing
                End If

            Case enmCol.Nm
                Me.txtItiranNm.ImeMode = ImeMode.Hiragana
                m_curEditor = Me.txtItiranNm

            Case enmCol.Rm
                Me.txtItiranRm.ImeMode = ImeMode.Hiragana
                m_curEditor = Me.txtItiranRm

            Case enmCol.SiyoKbnNm

                ' 使用区分
                SetItiranCboList(m_curRow, m_curCol)
                m_curEditor = Me.cboItiranCombo

            Case enmCol.YayoiKasiKmk, enmCol.YayoiKasiHjo

                m_curEditor = Me.txtItiranYayoiKmk

            Case enmCol.BugyoKasiKmk, enmCol.BugyoKasiHjo

                m_curEditor = Me.txtItiranBugyo_i_Kmk

            Case enmCol.DaijinKasiKmk, enmCol.DaijinKasiHjo

                m_curEditor = Me.txtItiranDaijinKmk

            Case enmCol.Junjo

                m_curEditor = Me.txtItiranJunjo


            Case Else

                m_curEditor = Nothing

        End Select

    End Sub

    ''' <summary>
    ''' Writes the overlay's value to its cell through CellUpdateFromEditor, hides the control and
    ''' clears m_curEditor. Focus is moved to spdMaster before Hide, so that hiding the focused
    ''' editor does not send focus to some other control on the form. Does nothing when no editor is
    ''' open.
    ''' </summary>
    Private Sub HideEditor(Optional ByVal PI_SpdFocus As Boolean = True)
        '機能: 入力コントロールの値をセルに反映し、入力コントロールを隠す
        '引数: I/ PI_SpdFocus    : スプレッドへ移動するかどうか
        '戻値: なし
        '機能説明:

        Dim wkMsg As String = ""

        Try

            If m_curEditor Is Nothing Then
                Exit Sub
            End If


            'セルの更新処理
            CellUpdateFromEditor()

            Me.ActiveControl = spdMaster
            m_curEditor.Hide()
            If PI_SpdFocus = True Then
                Me.ActiveControl = spdMaster
            End If

            'コントロールがないことを示すNothingを入れる
            m_curEditor = Nothing

        Catch ex As Exception
            'エラー処理を記述する
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            wkMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString() & vbCrLf & st.GetMethod.Name
        Finally
            If wkMsg <> "" Then
                MessageBox.Show(wkMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

            End If

        End Try

    End Sub

    ''' <summary>
    ''' Copies the overlay's value into its cell and, when the value differs, marks the row changed.
    ''' For a combo, the selected item's Tag is compared with the hidden code cell at m_curCol - 1,
    ''' and both the code and the display name are written. For a text box, the trimmed texts are
    ''' compared.
    ''' </summary>
    Private Sub CellUpdateFromEditor()
        '機能: 入力コントロールの値をスプレッドのセルに設定
        '引数: なし
        '戻値: なし
        '機能説明:

        Dim wkMsg As String = ""
        Dim chgFlg As Boolean = False

        Try

            '初期処理チェック
            If m_curEditor Is Nothing Then
                Exit Sub
            End If
            Me.ActiveControl = Me.txtDummy
            ' 一旦フォーカスを外して入力内容を確定させる
            Me.ActiveControl = m_curEditor

            Dim combo As GcComboBox

            With Me.spdMaster.ActiveSheet

                '入力コントロールの値を更新
                If TypeOf (m_curEditor) Is GcComboBox Then

                    combo = CType(m_curEditor, GcComboBox)

                    ' Example: the hidden code cell holds A and the user picks an item whose Tag
                    ' is B. The name cell gets the item's text, the code cell gets B, and the row
                    ' is flagged.
                    If .Cells(m_curRow, m_curCol - 1).Text <> CStr(combo.SelectedItem.Tag) Then

                        chgFlg = True

                        .Cells(m_curRow, m_curCol).Text = Trim$(m_curEditor.Text)
                        .Cells(m_curRow, m_curCol - 1).Text = CStr(combo.SelectedItem.Tag)

                    End If

                Else

                    ' 入力コントロールの値とセルの値が違う場合
                    If Trim$(.Cells(m_curRow, m_curCol).Text) <> Trim$(m_curEditor.Text) Then

                        ' The comparison is on trimmed text, so adding or removing only
                        ' surrounding spaces is not a change and does not flag the row.
                        chgFlg = True

                        .Cells(m_curRow, m_curCol).Text = Trim$(m_curEditor.Text)

                        ' 略名が未入力の時のみ名称を設定
                        If m_curCol = m_nmCol AndAlso (Trim$(m_curEditor.Text) <> "" And _
                            Trim(.Cells(m_curRow, m_rmCol).Text) = "") Then

                            ' The abbreviation is filled from the name only when the name is
                            ' non-blank and the abbreviation cell is empty. An abbreviation the
                            ' user already typed is never overwritten. The cell receives the name
                            ' as the 略名 box holds it (cut to its MaxLength).
                            Me.txtItiranRm.Text = Trim$(m_curEditor.Text)
                            .Cells(m_curRow, m_rmCol).Text = txtItiranRm.Text
                        End If
                    End If

                End If

                ' 値の更新が行われた場合の処理
                If chgFlg Then

                    '一覧　更新フラグ設定
                    .Cells(m_curRow, m_chgCol).Value = "1"

                    ' 行ヘッダの色を変更する
                    .RowHeader.Rows(m_curRow).BackColor = gcolorChangeRow

                    'コントロールの値が更新された時、行追加
                    If m_curRow = .RowCount - 1 Then
                        ' A change in the last row appends a new blank row, keeping one empty
                        ' entry row at the bottom. Example: with six rows and row 5 the entry row,
                        ' a name typed there flags row 5, appends row 6 and enables registering
                        ' through ItiranChanged.
                        SpdAddRow()
                    End If

                    ' 画面状態を更新
                    SubChangeMode(MyMode.ItiranChanged)

                End If

            End With


        Catch ex As Exception
            '例外発生時
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            wkMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString() & vbCrLf & st.GetMethod.Name
        Finally
            If wkMsg <> "" Then

                MessageBox.Show(wkMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

            End If

        End Try
    End Sub

    ''' <summary>
    ''' Re-applies a row's lock and colour after its delete checkbox is clicked. A checked row has
    ''' columns 2 to 19 locked and painted with spdDeathRowBackColor, and the header at m_curRow
    ''' painted with gcolorChangeRow. An unchecked row gets the standard locks from SetSpdCellLock
    ''' again.
    ''' </summary>
    Private Sub SetLineBackColor(ByVal PI_Row As Integer)
        '機能: 行の背景色を削除チェックの有り、なしに応じて変更する
        '引数:  I/PI_Row    : 変更する行インデックス
        '戻値: なし
        '機能説明:
        Dim wkMsg As String = ""

        Try

            With spdMaster.ActiveSheet

                ' 削除チェックボックスがチェックされている場合
                If CBool(.Cells(PI_Row, enmCol.DelBtn).Value) Then
                    SetCellState(spdMaster.ActiveSheet, PI_Row, enmCol.HinSyuBnr, PI_Row, .ColumnCount - 1, genmCellState.UnEditable_Skip)
                    .Cells(PI_Row, enmCol.HinSyuBnr, PI_Row, .ColumnCount - 1).BackColor = spdDeathRowBackColor
                    .RowHeader.Rows(m_curRow).BackColor = gcolorChangeRow

                Else

                    ' 1行ずつ編集禁止セル設定
                    If SetSpdCellLock(PI_Row, PI_Row, wkMsg) < 0 Then

                        Exit Sub

                    End If


                End If

            End With

        Catch ex As Exception
            '例外発生時
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            wkMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString() & vbCrLf & st.GetMethod.Name
        Finally
            If wkMsg <> "" Then

                MessageBox.Show(wkMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Appends the blank entry row used to add new records. Without the add flag it adds nothing
    ''' and still returns RTN_OK, which is why FncErrCheck and KousinHinSyu include the last row
    ''' when that flag is off. The new row gets the same styles as loaded rows, default codes with
    ''' their names, Junjo 255, Cnter 0 and new-row locks.
    ''' </summary>
    Private Function SpdAddRow() As Integer
        '機能: スプレッド行の追加処理
        '引数: なし
        '戻値: RTN_OK:  正常
        '      RTN_OK以外 エラー
        '機能説明:

        '戻り変数
        Dim wkMsg As String = ""

        '戻り値
        Dim rtnSts As Integer = RTN_ERR

        Try

            If Not Me.m_kengenAdd Then

                rtnSts = RTN_OK
                Exit Try

            End If

            With spdMaster.ActiveSheet

                ' 行の追加
                .AddRows(spdMaster.ActiveSheet.RowCount, 1)

                ' The new row is the last index after AddRows, for example index 6 when the sheet
                ' grows from 6 to 7 rows.
                Dim lastRowIndex As Integer = .RowCount - 1

                ' チェックボックス・文字列・数字設定
                .Cells(lastRowIndex, enmCol.DelBtn).StyleName = C_STYLENAME_DELCHK
                .Cells(lastRowIndex, enmCol.HinSyuBnr, lastRowIndex, .ColumnCount - 1).StyleName = C_STYLENAME_TEXT
                ' Junjo and two of the account pairs are restyled over every row, from 0 to the
                ' new last row, not only the added one.
                .Cells(0, enmCol.Junjo, .RowCount - 1, enmCol.Junjo).StyleName = C_STYLENAME_INTEGER
                .Cells(lastRowIndex, enmCol.Cnter).StyleName = C_STYLENAME_INTEGER


                ' 会計ソフトによって非表示にするカラム
                .Cells(0, enmCol.BugyoKasiKmk, .RowCount - 1, enmCol.BugyoKasiHjo).StyleName = C_STYLENAME_TEXT_RIGHT
                .Cells(0, enmCol.DaijinKasiKmk, .RowCount - 1, enmCol.DaijinKasiHjo).StyleName = C_STYLENAME_TEXT_RIGHT

                ' 追加行の初期値を設定
                Dim WkVal As String = CStr(0)

                ' 商品種別分類
                .Cells(lastRowIndex, enmCol.HinSyuBnr).Text = WkVal
                ' Defaults are code 0 for HinSyuBnr and code 1 for SiyoKbn. Their visible names
                ' come from the lists filled by MakeSentakuList.
                .Cells(lastRowIndex, enmCol.HinSyuBnrNm).Text = MstDef.GetValListNm(m_listHinSyuBnr, WkVal)

                ' 表示順
                .Cells(lastRowIndex, enmCol.Junjo).Value = 255


                ' 使用区分
                WkVal = CStr(1)
                .Cells(lastRowIndex, enmCol.SiyoKbn).Text = WkVal
                .Cells(lastRowIndex, enmCol.SiyoKbnNm).Text = MstDef.GetValListNm(m_listHinSyuSiyo, WkVal)

                ' 更新回数
                .Cells(lastRowIndex, enmCol.Cnter).Text = "0"

                ' データロックの設定
                If SetSpdCellLock(lastRowIndex, lastRowIndex, wkMsg) < 0 Then
                    Exit Try
                End If

            End With

            ' (実際に入力が発生するまで更新系のコントロールは表示されない)
            rtnSts = RTN_OK

        Catch ex As Exception
            'エラーが発生した時の処理
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            wkMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString() & vbCrLf & st.GetMethod.Name

        Finally
            If wkMsg <> "" Then

                MessageBox.Show(wkMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

            End If

        End Try

        Return rtnSts

    End Function

    ''' <summary>
    ''' Writes the help line for the cell being entered, quoting the editors' limits. With MaxLength
    ''' 20, the name help reads 10 full-width or 20 half-width characters; the abbreviation's 4
    ''' gives 2 and 4. Columns with no case keep the previous text.
    ''' </summary>
    Private Sub ShowSetumei(ByVal PI_Row As Integer, ByVal PI_Col As Integer)
        '機能: 説明文を表示する
        '引数: I/PI_Row - 移動先の行インデックス, PI_Col - 移動先の列インデックス
        '戻値: なし
        '機能説明:

        'コード
        Select Case PI_Col
            Case enmCol.Cd
                lblSetumei.Text = "【ｺｰﾄﾞ】新規登録時のみ半角英数字" & txtItiranCd.MaxLength & "文字まで指定できます。登録後の変更はできません"
            Case enmCol.HinSyuBnrNm
                lblSetumei.Text = "【商品種別分類】リストから選択してください。入力画面での動作に関係します"
            Case enmCol.Nm
                lblSetumei.Text = "【名称】全角" & txtItiranNm.MaxLength / 2 & "文字、半角" & txtItiranNm.MaxLength & "文字まで指定できます"
            Case enmCol.Rm
                lblSetumei.Text = "【略名】全角" & txtItiranRm.MaxLength / 2 & "文字、半角" & txtItiranRm.MaxLength & "文字まで指定できます"
            Case enmCol.Junjo
                lblSetumei.Text = "【表示順】入力画面での商品種別リストの表示順番を" & txtItiranJunjo.orgMinValue & "～" & txtItiranJunjo.orgMaxValue & "の範囲で指定します(同じ表示順の場合はｺｰﾄﾞ順で並びます)"
            Case enmCol.SiyoKbnNm
                lblSetumei.Text = "【使用区分】使用するかしないかを選択します。使用しないを選択すると入力時のリストに表示されなくなります。"
            Case enmCol.YayoiKasiKmk, enmCol.BugyoKasiKmk, enmCol.DaijinKasiKmk
                lblSetumei.Text = "【売上勘定科目】指定すると仕訳作成時に売上伝区の貸方科目として出力されます。指定しない場合は仕訳科目設定の設定が採用されます"
            Case enmCol.YayoiKasiHjo, enmCol.BugyoKasiHjo, enmCol.DaijinKasiHjo
                lblSetumei.Text = "【売上補助科目】指定すると仕訳作成時に売上伝区の貸方補助科目として出力されます。指定しない場合は仕訳科目設定の設定が採用されます"

        End Select

    End Sub

#End Region
    ''' <summary>
    ''' Shared Enter handler for the footer buttons. The text is chosen by control Name, so a button
    ''' whose name matches no case gets an empty help line.
    ''' </summary>
    Private Sub btnF5_Enter(sender As Object, e As EventArgs) Handles btnF5.Enter, btnF6.Enter, btnF7.Enter, btnF8.Enter, _
        btnF9.Enter, btnF10.Enter, btnF11.Enter, btnF12.Enter
        '機能: フッターボタンの説明表示
        '引数: As System.Object,e As System.EventArgs
        '戻値: なし
        '機能説明:

        Select Case CType(sender, Control).Name

            Case "btnF5"  '登録ボタン

                lblSetumei.Text = ("【登録】入力内容を保存します")

                Exit Select

            Case "btnF6"  '取り消し

                lblSetumei.Text = ("【取消】入力内容を破棄して初期表示に戻ります")

                Exit Select

            Case "btnF7"  '未使用

                lblSetumei.Text = ""

                Exit Select

            Case "btnF8"  '未使用

                lblSetumei.Text = ""

                Exit Select

            Case "btnF9"  '未使用

                lblSetumei.Text = ""

                Exit Select

            Case "btnF10"  'Excel出力

                lblSetumei.Text = ("【エクセル】画面上のデータをエクセルに出力します")

                Exit Select

            Case "btnF11"  '未使用

                lblSetumei.Text = ""

                Exit Select

            Case "btnF12"  '終了

                lblSetumei.Text = ("【終了】入力/変更内容を破棄してこの画面を終了します")

                Exit Select
            Case Else
                lblSetumei.Text = ""

        End Select

    End Sub
    ''' <summary>
    ''' Refills cboItiranCombo for a cell, using m_listHinSyuBnr for HinSyuBnrNm and
    ''' m_listHinSyuSiyo for SiyoKbnNm, with each item added as its name and value. The item whose
    ''' value matches the hidden code cell at PI_Col - 1 is then selected. It also sets m_curRow and
    ''' m_curCol, and any other column leaves the combo empty.
    ''' </summary>
    Private Sub SetItiranCboList(ByVal PI_Row As Integer, ByVal PI_Col As Integer)

        '機能：一覧コンボボックスの選択リストセット
        '引数：  I/PI_Row    : 変更する行インデックス
        '   　：  I/PI_Col    : 変更する列インデックス
        '戻値：なし
        '機能説明:

        '戻り変数
        Dim wkMsg As String = ""
        Dim lp As Integer


        Dim ListSyubetu As List(Of MstDef.gtypValList)
        ListSyubetu = Nothing

        Try

            ' 列と行に変更
            m_curCol = PI_Col
            m_curRow = PI_Row

            ' コンボボックスクリア
            cboItiranCombo.Items.Clear()

            Select Case m_curCol

                Case enmCol.HinSyuBnrNm
                    ListSyubetu = m_listHinSyuBnr
                Case enmCol.SiyoKbnNm
                    ListSyubetu = m_listHinSyuSiyo
            End Select
            If ListSyubetu IsNot Nothing Then
                For lp = 0 To ListSyubetu.Count - 1
                    Me.cboItiranCombo.AddList(ListSyubetu(lp).nm, ListSyubetu(lp).value)
                Next
            End If
            ' 現在の値から、コンボボックスで選択する行を決める
            FK04_GetComboSelectIndex(cboItiranCombo, Me.spdMaster.ActiveSheet.Cells(PI_Row, PI_Col - 1).Text, True, 0, 0)

        Catch ex As Exception
            '例外発生時
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            wkMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString() & vbCrLf & st.GetMethod.Name
        Finally

            If wkMsg <> "" Then
                MessageBox.Show(wkMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Sub
#End Region

#Region "更新処理"

    ''' <summary>
    ''' Routes key presses from every overlay control, including txtItiranJunjo's arrow-key event,
    ''' to FncItiranKeyDown, so the overlay moves between cells the same way the grid does.
    ''' </summary>
    Private Sub txtItiran_KeyDown(sender As Object, e As KeyEventArgs) Handles _
        txtItiranCd.KeyDown, txtItiranNm.KeyDown, txtItiranRm.KeyDown, cboItiranCombo.KeyDown, _
        txtItiranJunjo.KeyDown, txtItiranJunjo.KeyDownArrow, txtItiranYayoiKmk.KeyDown, txtItiranBugyo_i_Kmk.KeyDown, _
        txtItiranDaijinKmk.KeyDown

        '機能: KeyDown イベントをすべて横取りする
        '引数: I/ sender : コントロール自信
        '    : I/ e      : イベント
        '戻値: なし
        '機能説明:

        FncItiranKeyDown(sender, e)

    End Sub

    ''' <summary>
    ''' Tab pressed in an overlay control is consumed here; the overlay is recognised by a name
    ''' whose first 9 characters are txtItiran or cboItiran. Focus then goes to the next control
    ''' after spdMaster in tab order, wrapping if needed. Every other key gets the base handling.
    ''' </summary>
    Protected Overrides Function ProcessDialogKey(keyData As Keys) As Boolean
        '機能: Tabキーをスプレッドのカーソル移動に置き換えます。
        '引数: I/ keyData
        '戻値: なし
        '機能説明:

        'Tabだったらスプレッドへカーソル移動
        If (Mid(Me.ActiveControl.Name, 1, 9) = "txtItiran") Or (Mid(Me.ActiveControl.Name, 1, 9) = "cboItiran") Then
            If keyData = Keys.Tab Then
                Me.SelectNextControl(Me.spdMaster, True, True, True, True)
                Return True
            End If
        End If

        '違う時は、基底クラスのメソッドを呼び出す
        Return MyBase.ProcessDialogKey(keyData)

    End Function

    ''' <summary>
    ''' Moves the overlay with Enter, the arrow keys, Home and End when pressed without Ctrl, Alt or
    ''' Shift. It writes the current value back with HideEditor, works out the target cell, opens it
    ''' with ShowEditor and marks the key handled. Keys that would leave the sheet, or caret
    ''' positions inside the text, are left to the control. Returns e.Handled.
    ''' </summary>
    Private Function FncItiranKeyDown(ByVal sender As Object, _
                                        ByVal e As System.Windows.Forms.KeyEventArgs _
                                        ) As Boolean
        '機能: スプレッドにフォーカスがある時、キーが押された事を通知するイベントです。
        '引数:I/ sender System.Objectイベントを発生させたオブジェクト
        '   : I/ e       System.Windows.Forms.KeyEventArg
        '   :  e.Handled はデフォルトで False。True を設定した場合, デフォルトの処理を行われない)
        '戻値: Boolean
        '機能説明:

        Dim wkMsg As String = ""
        Dim row As Integer, col As Integer

        Try

            ' ドロップダウン中にコンボボックスに入力された場合、そのデータが入らないため
            ' 下記のように回避する必要がある
            If CtlDef.GetCustomControlIsDroppedDown(sender) Then
                ' While a combo's list is dropped down, no key here moves the overlay, so the list
                ' gets the key.
                Exit Try
            End If

            Select Case e.KeyCode

                ' Ｅｎｔｅｒ押下
                Case Keys.Enter

                    If Not e.Control And Not e.Alt And Not e.Shift Then
                        ' 既定のキー処理は行わない
                        e.Handled = True

                        ' まず、現在の入力コントロールをスプレッドに反映（スプレッドに保存するものではない）
                        HideEditor()
                        ' SubSearchNextCell computes the cell after (m_curRow, m_curCol) into row
                        ' and col, and the overlay moves there after the value has been written
                        ' back.
                        SubSearchNextCell(spdMaster.ActiveSheet, m_curRow, m_curCol, row, col)
                        ShowEditor(row, col)
                    End If

                    ' ↑矢印
                Case Keys.Up

                    If Not e.Control And Not e.Alt And Not e.Shift Then

                        ' 移動先が項目外の場合は何もしない
                        If m_curRow = 0 Then
                            ' Up on row 0 and Down on the last row are left unhandled, so the key
                            ' reaches the control unchanged.
                            Exit Try
                        End If

                        ' 既定のキー処理は行わない
                        e.Handled = True

                        ' まず、現在の入力コントロールをスプレッドに反映（スプレッドに保存するものではない）
                        HideEditor()
                        row = m_curRow - 1
                        col = m_curCol
                        ShowEditor(row, col)
                    End If


                    ' ↓矢印
                Case Keys.Down

                    If Not e.Control And Not e.Alt And Not e.Shift Then
                        ' 移動先が項目外の場合は何もしない
                        If m_curRow = spdMaster.ActiveSheet.RowCount - 1 Then
                            Exit Try
                        End If

                        ' 既定のキー処理は行わない
                        e.Handled = True

                        ' まず、現在の入力コントロールをスプレッドに反映（スプレッドに保存するものではない）
                        HideEditor()
                        row = m_curRow + 1
                        col = m_curCol
                        ShowEditor(row, col)
                    End If


                    ' ←矢印
                Case Keys.Left

                    If Not e.Control And Not e.Alt And Not e.Shift Then

                        ' 移動先が項目外の場合は何もしない
                        If m_curCol = 0 Then
                            Exit Try
                        End If

                        ' カーソル移動元コントロールが入力コントロールの場合、
                        ' 入力されているカーソルの位置が左端にあるならば、入力コントロールのカーソル移動を止め、
                        ' スプレッドの入力項目のカーソル移動を行うようにする
                        If TypeOf sender Is GcTextBox Then
                            ' カーソルの位置を調べる
                            Dim gcTxt As GcTextBox = CType(sender, GcTextBox)
                            ' Left leaves a GcTextBox only when the caret is at position 0 with
                            ' nothing selected. Otherwise the key moves the caret inside the text.
                            If Not (gcTxt.SelectionStart = 0 And gcTxt.SelectionLength = 0) Then
                                Exit Try
                            End If
                        End If

                        ' 既定のキー処理は行わない
                        e.Handled = True

                        ' まず、現在の入力コントロールをスプレッドに反映（スプレッドに保存するものではない）
                        HideEditor()
                        row = m_curRow

                        ' 非表示列を飛ばして移動する
                        col = m_curCol

                        ' Hidden columns are skipped. From SiyoKbnNm (9), Left passes hidden
                        ' SiyoKbn (8) and lands on Junjo (7); when no visible column remains to
                        ' the left, col stays at m_curCol.
                        For i As Integer = m_curCol - 1 To 0 Step -1
                            If spdMaster.ActiveSheet.Columns(i).Visible Then
                                col = i
                                Exit For
                            End If
                        Next

                        ShowEditor(row, col)
                    End If


                    ' →矢印
                Case Keys.Right

                    If Not e.Control And Not e.Alt And Not e.Shift Then

                        ' 移動先が項目外の場合は何もしない
                        If m_curCol = spdMaster.ActiveSheet.ColumnCount - 1 Then
                            Exit Try
                        End If

                        ' カーソル移動元コントロールが入力コントロールの場合、
                        ' 入力されているカーソルの位置が右端にあるならば、入力コントロールのカーソル移動を止め、
                        ' スプレッドの入力項目のカーソル移動を行うようにする
                        If TypeOf sender Is GcTextBox Then
                            ' カーソルの位置を調べる
                            Dim gcTxt As GcTextBox = CType(sender, GcTextBox)
                            ' Right leaves a GcTextBox only with the caret after the last
                            ' character and no selection. With text ABC, that means SelectionStart
                            ' 3 and SelectionLength 0.
                            If Not (gcTxt.SelectionStart = gcTxt.Text.Length And gcTxt.SelectionLength = 0) Then
                                Exit Try
                            End If
                        End If

                        ' 既定のキー処理は行わない
                        e.Handled = True

                        ' まず、現在の入力コントロールをスプレッドに反映（スプレッドに保存するものではない）
                        HideEditor()
                        row = m_curRow


                        ' 非表示列を飛ばして移動する
                        col = m_curCol

                        ' Example: from Junjo (7), Right skips hidden SiyoKbn (8) and opens
                        ' SiyoKbnNm (9).
                        For i As Integer = m_curCol + 1 To spdMaster.ActiveSheet.Columns.Count - 1
                            If spdMaster.ActiveSheet.Columns(i).Visible Then
                                col = i
                                Exit For
                            End If
                        Next

                        ShowEditor(row, col)

                    End If

                    ' Homeキー
                Case Keys.Home

                    If Not e.Control And Not e.Alt And Not e.Shift Then
                        ' 移動先が項目外の場合は何もしない
                        If m_curCol = 0 Then
                            Exit Try
                        End If

                        ' カーソル移動元コントロールが入力コントロールの場合、
                        ' 入力されているカーソルの位置が左端にあるならば、入力コントロールのカーソル移動を止め、
                        ' スプレッドの入力項目のカーソル移動を行うようにする
                        If TypeOf sender Is GcTextBox Then
                            ' カーソルの位置を調べる
                            Dim gcTxt As GcTextBox = CType(sender, GcTextBox)
                            ' Home and End also check GcNumber senders, which Left and Right do
                            ' not; those two only test GcTextBox senders.
                            If gcTxt.SelectionStart = 0 And gcTxt.SelectionLength = 0 Then

                            Else
                                Exit Try
                            End If
                        ElseIf TypeOf sender Is GcNumber Then
                            ' カーソルの位置を調べる
                            Dim gcNum As GcNumber = CType(sender, GcNumber)
                            If Not (gcNum.SelectionStart = 0 And gcNum.SelectionLength = 0) Then
                                Exit Try
                            End If
                        End If

                        ' 既定のキー処理は行わない
                        e.Handled = True

                        ' まず、現在の入力コントロールをスプレッドに反映（スプレッドに保存するものではない）
                        HideEditor()
                        row = m_curRow
                        ' Home targets the name column (5), not column 0.
                        col = enmCol.Nm
                        ShowEditor(row, col)

                    End If

                    ' Endキー
                Case Keys.End

                    If Not e.Control And Not e.Alt And Not e.Shift Then

                        ' 移動先が項目外の場合は何もしない
                        If m_curCol = spdMaster.ActiveSheet.ColumnCount - 1 Then
                            Exit Try
                        End If

                        ' カーソル移動元コントロールが入力コントロールの場合、
                        ' 入力されているカーソルの位置が右端にあるならば、入力コントロールのカーソル移動を止め、
                        ' スプレッドの入力項目のカーソル移動を行うようにする
                        If TypeOf sender Is GcTextBox Then
                            ' カーソルの位置を調べる
                            Dim gcTxt As GcTextBox = CType(sender, GcTextBox)
                            If gcTxt.SelectionStart = gcTxt.Text.Length And gcTxt.SelectionLength = 0 Then

                            Else
                                Exit Try
                            End If
                        ElseIf TypeOf sender Is GcNumber Then
                            ' カーソルの位置を調べる
                            Dim gcNum As GcNumber = CType(sender, GcNumber)
                            If Not (gcNum.SelectionStart = gcNum.Text.Length And gcNum.SelectionLength = 0) Then
                                Exit Try
                            End If
                        End If

                        ' 既定のキー処理は行わない
                        e.Handled = True

                        ' まず、現在の入力コントロールをスプレッドに反映（スプレッドに保存するものではない）
                        HideEditor()
                        row = m_curRow
                        ' End targets Cnter (19). SetEditor has no editor for that column, so only
                        ' the cell becomes active and the Finally in ShowEditor focuses the grid.
                        col = enmCol.Cnter

                        ShowEditor(row, col)

                    End If

            End Select

        Catch ex As Exception
            'エラーが発生した時の処理
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            wkMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString() & vbCrLf & st.GetMethod.Name

        Finally
            If wkMsg <> "" Then

                MessageBox.Show(wkMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

            End If

        End Try

        Return e.Handled

    End Function

    ''' <summary>
    ''' Registers the grid's edits: writes back the open editor, locks the form, runs FncErrCheck
    ''' and, when that passes, starts bgWorkerKousin. isJobStarted keeps the form locked after this
    ''' method returns, because bgWorkerKousin_RunWorkerCompleted unlocks it. On a failed check or
    ''' an exception, the Finally unlocks it here instead.
    ''' </summary>
    Protected Overrides Sub SubF5Syori()
        '機能：登録処理
        '引数：なし
        '戻値：なし

        '機能説明:

        '戻り変数
        Dim wkMsg As String = ""
        Dim isJobStarted As Boolean = False

        Try
            ' 編集中の項目があった場合は一覧に反映しておく
            Me.HideEditor()
            Me.lblSetumei.Text = ""

            ' 処理中は更新系の処理は全て不可
            ' (HideEditorを呼んだ後に行うこと)
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor
            Me.Ani_ProgressRev1.StartDsp()

            '入力チェック
            If FncErrCheck() < 0 Then
                Exit Try
            End If

            isJobStarted = True

            '登録
            bgWorkerKousin.RunWorkerAsync()

        Catch ex As Exception
            '例外が発生した時
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            wkMsg = ex.Message + vbCrLf + vbCrLf + st.GetMethod.ReflectedType.ToString() + vbCrLf + st.GetMethod.Name
        Finally
            If wkMsg <> "" Then
                MessageBox.Show(wkMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            If Not isJobStarted Then
                ' (エラーなどで)登録処理を実行しなかった場合、すべてのロックを解除
                Me.Enabled = True
                Me.Cursor = Cursors.Default
                Me.Ani_ProgressRev1.EndDsp()
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Discards edits by reloading the list. The confirmation appears only when btnF5 is enabled,
    ''' that is after an edit, and defaults to Yes. Answering No reopens the editor on the current
    ''' cell.
    ''' </summary>
    Protected Overrides Sub SubF6Syori()
        '機能：取消処理
        '引数：なし
        '戻値：なし

        '機能説明:

        Dim wkMsg As String = ""

        Try
            ' 編集中の項目があった場合は一覧に反映しておく
            Me.HideEditor()


            ' 取消確認メッセージ
            If Me.btnF5.Enabled Then

                ' ユーザーに取消の確認をする
                If MessageBox.Show("入力内容を破棄し、再読み込みを行います。よろしいですか？", C_GAMEN_NAME, _
                    MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = DialogResult.No Then

                    ' 入力コントロールに戻す
                    If m_curRow < 0 Then
                        ShowEditor(0, enmCol.Cd)
                    Else
                        ShowEditor(m_curRow, m_curCol)
                    End If

                    Exit Try
                End If

            End If

            FncShowItiran()

        Catch ex As Exception
            '例外発生時
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            wkMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString() & vbCrLf & st.GetMethod.Name
        Finally
            If wkMsg <> "" Then
                MessageBox.Show(wkMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try


    End Sub

    ''' <summary>
    ''' Left empty; SubChangeMode puts F7 out of use in both Init and InitErr.
    ''' </summary>
    Protected Overrides Sub SubF7Syori()
        '機能：未使用
        '引数：なし
        '戻値：なし

        '機能説明:

    End Sub

    ''' <summary>
    ''' Left empty; SubChangeMode puts F8 out of use in both Init and InitErr.
    ''' </summary>
    Protected Overrides Sub SubF8Syori()
        '機能：未使用
        '引数：なし
        '戻値：なし

        '機能説明:

    End Sub

    ''' <summary>
    ''' Left empty; SubChangeMode puts F9 out of use in both Init and InitErr.
    ''' </summary>
    Protected Overrides Sub SubF9Syori()
        '機能：未使用
        '引数：なし
        '戻値：なし

        '機能説明:

        ' クリア処理なし
    End Sub

    ''' <summary>
    ''' Exports the list to an .xlsx file after checking that the template file exists. It builds
    ''' the column list and asks for a target path, starting in the folder of the last saved path or
    ''' the temp folder. It stores the chosen path in the ini file, removes any existing file and
    ''' lets MakeExcel_Direct write and open the workbook. The Finally shows messages from every
    ''' step, including MakeExcel_Direct's PO_ErrMsg.
    ''' </summary>
    Protected Overrides Sub SubF10Syori()
        'Excel出力処理
        '引数：なし
        '戻値：なし
        Dim wkMsg As String = ""
        Try

            'テンプレートファイルの存在チェック
            If Com05_CheckFileExist(gstrXlsDirNm & C_LST_FMT_FILENM, False) <> RTN_OK Then

                '入力メッセージの設定
                wkMsg = "テンプレートファイルがありません" & vbCrLf & "(" & gstrXlsDirNm & "\FkHb_ListFmtMst.xlsm" & ")"
                Exit Try
            End If

            'ファイル保存ダイアログ表示
            Dim wkfiledialog As New SaveFileDialog()
            wkfiledialog.FileName = "商品種別リスト"

            '出力項目を作成
            Me.CreateKoumokuList(m_List)

            'ログ出力
            FK01_WriteOpeLog("エクセル", "商品種別")

            '保存先
            'INIに保存されている出力先ファイルパスを設定する
            Dim wkPath As String = ""
            Dim wkDir As String = ""
            Dim wkName As String = ""

            'INIから設定を取得する。無いときは一時フォルダを設定
            If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "XlsPath", wkPath) = 0 And wkPath <> "" Then
                ' A stored path that Com05_PathSeparate cannot split also falls back to the temp
                ' folder.
                If Com05_PathSeparate(wkPath, wkDir, wkName) < RTN_OK Then
                    wkDir = gstrMyTmpDirNm

                End If
            Else
                wkDir = gstrMyTmpDirNm
            End If

            'ダイアログの設定
            wkfiledialog.InitialDirectory = wkDir
            wkfiledialog.Filter = _
                "エクセルファイル(*.xlsx)|*.xlsx|すべてのファイル(*.*)|*.*"
            wkfiledialog.FilterIndex = 1
            wkfiledialog.Title = "保存先のファイルを指定してください"

            '表示
            If wkfiledialog.ShowDialog() <> Windows.Forms.DialogResult.OK Then
                Exit Try
            End If

            'INIに保存
            Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "XlsPath", wkfiledialog.FileName)

            Try
                System.IO.File.Delete(wkfiledialog.FileName)
            Catch ex As Exception
                wkMsg = "既存ファイルの削除に失敗しました" & vbCrLf & ex.Message
                ' Exit Sub still runs the outer Finally, so the delete-failure text placed in
                ' wkMsg is shown.
                Exit Sub
            End Try

            MakeExcel_Direct(m_List, wkfiledialog.FileName, wkMsg)

        Catch ex As Exception
            '例外発生時
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            wkMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString() & vbCrLf & st.GetMethod.Name
        Finally
            If wkMsg <> "" Then
                MessageBox.Show(wkMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    Protected Overrides Sub SubF11Syori()
        '機能：未使用
        '引数：なし
        '戻値：なし

        '機能説明:

        ' 使用できない

    End Sub

    ''' <summary>
    ''' Checks changed rows before saving: each row flagged in HenkoFlg and not marked for deletion
    ''' needs a non-blank code and name. The first failure stops the scan, re-enables the form,
    ''' opens the failing cell, shows the message and returns RTN_ERR; otherwise the result is
    ''' RTN_OK.
    ''' </summary>
    Private Function FncErrCheck() As Integer
        '機能: 入力チェック
        '引数: なし
        '戻値: 0   - 正常
        '      0以外 - エラー
        '機能説明:


        Dim wkMsg As String = ""
        Dim intErrRow As Integer = -1
        Dim intErrCol As Integer = -1

        Dim wkHinSyu As New CLS_M62_HinSyu.gtypHinSyu


        Dim row As Integer
        Dim rtnSts As Integer = RTN_ERR

        Try

            wkHinSyu.Initialize()

            '最終行は新規入力行
            With Me.spdMaster.ActiveSheet

                ' With the add flag, the last row is the blank entry row and is left out, so six
                ' rows give rowMax 4. Without the flag there is no entry row and rowMax is the
                ' last index, 5. An empty sheet gives a negative rowMax, and the loop does not
                ' run.
                Dim rowMax As Integer = .RowCount - 2
                If Not m_kengenAdd Then
                    rowMax = .RowCount - 1
                End If
                For row = 0 To rowMax

                    ' Rows that are marked for deletion or were never edited are not checked. A
                    ' blank HenkoFlg converts to 0 and does not equal 1.
                    If Not CBool(.Cells(row, enmCol.DelBtn).Value) _
                        AndAlso CInt(.Cells(row, m_chgCol).Value) = 1 Then

                        '入力チェック

                        ' コード
                        If .Cells(row, m_cdCol).Text = "" Then
                            wkMsg = "商品種別コードを入力してください。"
                            intErrRow = row
                            intErrCol = m_cdCol
                            Exit Try
                        End If

                        ' 名称
                        If .Cells(row, m_nmCol).Text = "" Then
                            wkMsg = "商品種別名を入力して下さい。"
                            intErrRow = row
                            intErrCol = m_nmCol
                            Exit Try
                        End If

                    End If

                Next

            End With

            rtnSts = RTN_OK

        Catch ex As Exception
            '例外発生時
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            wkMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString() & vbCrLf & st.GetMethod.Name
        Finally
            If intErrRow <> -1 And intErrCol <> -1 Then
                ' エラー時はエラーの出たセルにフォーカスを設定
                Me.Enabled = True
                Me.spdMaster.Focus()
                ShowEditor(intErrRow, intErrCol)
                If Not wkMsg = "" Then

                    MessageBox.Show(wkMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    ' Clearing wkMsg after the first display keeps the general message block below
                    ' from showing it a second time.
                    wkMsg = ""

                End If
            End If

            If Not wkMsg = "" Then
                MessageBox.Show(wkMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

        Return rtnSts

    End Function

#End Region

#Region "更新処理（登録処理）"
    ''' <summary>
    ''' Runs on the bgWorkerKousin thread. It turns each row in FncErrCheck's range into a
    ''' gtypHinSyu carrying an update instruction and passes the batch to HinSyuWriteList. A
    ''' blank-TrkYmd row becomes Add unless its delete box is checked; a stored row becomes Del when
    ''' checked, else Upd when HenkoFlg is 1. Returns RTN_OK only when the whole batch is written.
    ''' </summary>
    Private Function KousinHinSyu() As Integer
        '機能: 更新処理
        '引数: なし
        '戻値: 0   - 正常
        '      0以外 - エラー
        '機能説明:

        Dim wkMsg As String = ""

        Dim row As Integer
        Dim rtnSts As Integer = RTN_ERR
        Dim hinsyuList As New List(Of CLS_M62_HinSyu.gtypHinSyu)
        Dim wkHinSyu As New CLS_M62_HinSyu.gtypHinSyu

        Try

            '最終行は新規入力行
            With Me.spdMaster.ActiveSheet

                Dim rowMax As Integer = .RowCount - 2
                If Not m_kengenAdd Then
                    rowMax = .RowCount - 1
                End If
                For row = 0 To rowMax

                    wkHinSyu.Initialize()

                    ' A delete check on a stored row takes priority over its change flag, so an
                    ' edited row that is also checked is deleted, not updated.
                    If .Cells(row, m_trkCol).Text = "" Then
                        ' 未登録の行は、削除チェックがなければ追加
                        If Not CBool(.Cells(row, enmCol.DelBtn).Value) Then
                            wkHinSyu.KousinSiji = MstDef.defKousin.Add
                        End If
                    ElseIf CBool(.Cells(row, enmCol.DelBtn).Value) Then
                        wkHinSyu.KousinSiji = MstDef.defKousin.Del
                    ElseIf CInt(.Cells(row, m_chgCol).Value) = 1 Then
                        wkHinSyu.KousinSiji = MstDef.defKousin.Upd
                    End If

                    ' When no branch above applies, KousinSiji keeps the value Initialize gave it;
                    ' if that is 0, the row is left out of the batch.
                    If wkHinSyu.KousinSiji <> 0 Then

                        '商品種別選択
                        wkHinSyu.HIN_SYU_BNR = CType(.Cells(row, enmCol.HinSyuBnr).Value, FKDef.genmHinSyuBnr)

                        'コード
                        wkHinSyu.CD = CStr(.Cells(row, enmCol.Cd).Text)
                        '名称
                        wkHinSyu.NM = .Cells(row, enmCol.Nm).Text
                        '略名
                        wkHinSyu.RM = .Cells(row, enmCol.Rm).Text
                        '使用区分
                        wkHinSyu.SIYO_KBN = CType(.Cells(row, enmCol.SiyoKbn).Value, FKDef.genmHinSyuSiyo)
                        '表示順
                        wkHinSyu.JUNJO = CInt(.Cells(row, enmCol.Junjo).Text)

                        '弥生登録科目
                        wkHinSyu.YAYOI_KASI_KMK = .Cells(row, enmCol.YayoiKasiKmk).Text
                        '弥生登録補助科目
                        wkHinSyu.YAYOI_KASI_HJO = .Cells(row, enmCol.YayoiKasiHjo).Text
                        '奉行登録科目
                        wkHinSyu.BUGYO_KASI_KMK = .Cells(row, enmCol.BugyoKasiKmk).Text
                        '奉行登録補助科目
                        wkHinSyu.BUGYO_KASI_HJO = .Cells(row, enmCol.BugyoKasiHjo).Text
                        '大臣登録科目
                        wkHinSyu.DAIJIN_KASI_KMK = .Cells(row, enmCol.DaijinKasiKmk).Text
                        '大臣登録補助科目
                        wkHinSyu.DAIJIN_KASI_HJO = .Cells(row, enmCol.DaijinKasiHjo).Text

                        ' 更新年月日
                        wkHinSyu.MNT_YMD = ""
                        ' 入力者
                        wkHinSyu.INPMAN = gstrInpMan
                        ' カウンタ
                        wkHinSyu.CNTER = CInt(.Cells(row, enmCol.Cnter).Value)

                        'ログ出力
                        FK01_WriteOpeLog("更新", "名称： " & wkHinSyu.NM & "")

                        'リストに追加
                        hinsyuList.Add(wkHinSyu)
                    End If
                Next

            End With

            ' DBへ書き込み
            If HinSyuWriteList(hinsyuList, wkMsg) < RTN_OK Then
                Exit Try
            End If

            rtnSts = RTN_OK

        Catch ex As Exception
            '例外発生時
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            wkMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString() & vbCrLf & st.GetMethod.Name
        Finally

            ' エラー時にメッセージを表示してから中止する
            If wkMsg <> "" Then

                MessageBox.Show(wkMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

            End If

        End Try

        Return rtnSts

    End Function

    ''' <summary>
    ''' Writes the batch inside one transaction on m_clsHinSyu.m_Com01, deleting by code, inserting
    ''' or updating each item by KousinSiji, in list order. The first failing call stops the loop,
    ''' and the Finally rolls back because rtnSts is still not RTN_OK. Once every item succeeds, the
    ''' transaction is committed. Nothing or an empty list returns RTN_OK without opening a
    ''' transaction.
    ''' </summary>
    Private Function HinSyuWriteList(ByRef PI_WriteData As List(Of CLS_M62_HinSyu.gtypHinSyu), _
                                      ByRef PO_ErrMsg As String) As Integer
        '機能: 商品種別データの追加・更新・削除
        '引数: PI_WriteData   - (I)登録するデータリスト
        '    : PO_ErrMsg      - (O)エラーメッセージ
        '戻り: 0   - 正常
        '      0以外 - エラー
        '機能説明:

        Dim rtnSts As Integer = RTN_ERR
        Dim i As Integer          '現在の行インデックス
        Dim rtnCode As Integer
        Dim wkHinSyu As CLS_M62_HinSyu.gtypHinSyu ' 書き込み処理用の明細データ
        Dim localTrnsFlag As Boolean ' 関数内部でトランザクション制御するときの制御フラグ

        Try

            PO_ErrMsg = ""

            'データがない場合は正常終了
            If PI_WriteData Is Nothing Then
                rtnSts = RTN_OK
                Exit Try
            End If
            If PI_WriteData.Count = 0 Then
                rtnSts = RTN_OK
                Exit Try
            End If

            ' トランザクション開始宣言
            If m_clsHinSyu.m_Com01.BeginTrans() <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "トランザクションの開始に失敗しました。"
                Exit Try

            End If
            ' localTrnsFlag records that a transaction is open, so the Finally rolls back only a
            ' transaction this method began.
            localTrnsFlag = True

            ' データの書き込み
            For i = 0 To PI_WriteData.Count - 1

                ' 書き込み処理用に変数をセット
                wkHinSyu = PI_WriteData(i)

                ' 更新指示に応じて削除・新規作成・更新を行う
                Select Case wkHinSyu.KousinSiji

                    Case MstDef.defKousin.Del

                        ' A delete needs only the code, so the other fields copied into wkHinSyu
                        ' are not used for Del items.
                        rtnCode = m_clsHinSyu.FncDelete(wkHinSyu.CD, False, PO_ErrMsg)

                        If rtnCode <> RTN_OK Then
                            Exit Try
                        End If

                    Case MstDef.defKousin.Add

                        ' データ新規作成
                        rtnCode = m_clsHinSyu.FncInsert(wkHinSyu, False, PO_ErrMsg)

                        If rtnCode <> RTN_OK Then
                            Exit Try
                        End If

                    Case MstDef.defKousin.Upd

                        rtnCode = m_clsHinSyu.FncUpdate(wkHinSyu, False, PO_ErrMsg)

                        If rtnCode <> RTN_OK Then
                            Exit Try
                        End If
                End Select

            Next

            ' コミット
            m_clsHinSyu.m_Com01.Commit()
            ' Clearing the flag after Commit stops the Finally from attempting a rollback.
            localTrnsFlag = False

            rtnSts = RTN_OK

        Catch ex As Exception
            '例外発生時
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString() & vbCrLf & st.GetMethod.Name
        Finally
            ' ロールバック処理
            If rtnSts <> RTN_OK And localTrnsFlag = True Then
                m_clsHinSyu.m_Com01.RollBack()
                localTrnsFlag = False
            End If
        End Try

        Return rtnSts

    End Function

    ''' <summary>
    ''' Runs KousinHinSyu on the worker thread, and e.Result carries its status to the completion
    ''' handler.
    ''' </summary>
    Private Sub bgWorkerKousin_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bgWorkerKousin.DoWork
        '機能：更新処理中処理
        '引数：  in sender  : コントロール自信
        '       ： in e      : キャンセル可否
        '戻値：なし


        '機能説明:

        '戻り値

        Dim wkMsg As String = ""

        Try

            e.Result = RTN_ERR

            ' 更新処理
            e.Result = KousinHinSyu()

        Catch ex As Exception
            '例外発生時
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            wkMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString() & vbCrLf & st.GetMethod.Name
        Finally
            '最後に必ず通るところ

            ' エラー時にメッセージを表示してから中止する
            If wkMsg <> "" Then
                MessageBox.Show(wkMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Sub

    Private Sub bgWorkerKousin_ProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles bgWorkerKousin.ProgressChanged
        '機能：更新処理中処理
        '引数：  in sender  : コントロール自信
        '       ： in e      : キャンセル可否
        '戻値：なし


        '機能説明:

    End Sub

    Private Sub bgWorkerKousin_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgWorkerKousin.RunWorkerCompleted
        '機能：更新処理完了処理
        '引数：  in sender  : コントロール自信
        '       ： in e      : キャンセル可否
        '戻値：なし

        '機能説明:

        '戻り変数
        Dim wkMsg As String = ""

        Try

            ' Any result other than RTN_ERR reloads the list, which clears change marks and
            ' rebuilds the entry row. On failure, the edited grid is kept as it was.
            If CInt(e.Result) <> RTN_ERR Then
                '一覧を表示
                FncShowItiran()

            End If


        Catch ex As Exception
            '例外発生時
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            wkMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString() & vbCrLf & st.GetMethod.Name

        Finally

            ' コントロールの使用可否
            Me.Enabled = True
            ' プログレスバー非表示
            Me.Cursor = Cursors.Default
            Me.Ani_ProgressRev1.EndDsp()

            ' エラー時にメッセージを表示してから中止する
            If wkMsg <> "" Then
                MessageBox.Show(wkMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Sub

#End Region

#Region "商品種別選択リスト"
    ''' <summary>
    ''' Fills the two value lists behind the combo columns: three HinSyuBnr entries and two SiyoKbn
    ''' entries, each pairing a display name with its enum value as text. Both lists are cleared
    ''' first, so calling again does not duplicate entries. The same lists serve SetItiranCboList,
    ''' CellUpdateFromEditor's names and GetValListNm lookups.
    ''' </summary>
    Private Sub MakeSentakuList()

        '機能：商品種別選択リスト作成
        '引数：なし
        '戻値：なし
        '機能説明:

        '商品種別
        Dim listSyubetu As List(Of MstDef.gtypValList) = m_listHinSyuBnr
        listSyubetu.Clear()
        Dim mst As MstDef.gtypValList
        mst.value = CStr(FKDef.genmHinSyuBnr.Hanbai)
        mst.nm = "販売"
        listSyubetu.Add(mst)
        mst.value = CStr(FKDef.genmHinSyuBnr.Messon)
        mst.nm = "滅損"
        listSyubetu.Add(mst)
        mst.value = CStr(FKDef.genmHinSyuBnr.Rent_Ikkatu)
        mst.nm = "レンタル"
        listSyubetu.Add(mst)

        '使用区分
        Dim listSiyou As List(Of MstDef.gtypValList) = m_listHinSyuSiyo
        listSiyou.Clear()
        mst.value = CStr(FKDef.genmHinSyuSiyo.SiyoOn)
        mst.nm = "使用する"
        listSiyou.Add(mst)
        mst.value = CStr(FKDef.genmHinSyuSiyo.SiyoOff)
        mst.nm = "使用しない"
        listSiyou.Add(mst)

    End Sub
#End Region

#Region "エクセル出力"

    ''' <summary>
    ''' Rebuilds the export column list in output order: type, code, name, abbreviation, order,
    ''' usage, one account pair, then the four audit columns. SqlColNm names the DataSet column each
    ''' entry reads. Only the first m_canUse flag found True adds its pair, and FormatStr is never
    ''' assigned here.
    ''' </summary>
    Private Sub CreateKoumokuList(ByRef PO_KoumokuList As List(Of MstDef.gtypMstListKoumoku))
        '機能: エクセル出力項目リストの作成
        '引数: PO_KoumokuList
        '戻値: なし
        '機能説明:

        Dim koumoku As New MstDef.gtypMstListKoumoku
        With PO_KoumokuList

            'クリア
            .Clear()

            '商品種別分類
            koumoku.Initialize()
            koumoku.JpnColNm = "商品種別分類"
            koumoku.SqlColNm = "HIN_SYU_BNR_NM"
            koumoku.XlsDataType = MstDef.defMstListExcelFormat.xlText
            koumoku.checked = False
            .Add(koumoku)

            '商品種別コード
            koumoku.Initialize()
            koumoku.JpnColNm = "商品種別コード"
            koumoku.SqlColNm = "HIN_SYU_CD"
            koumoku.XlsDataType = MstDef.defMstListExcelFormat.xlText
            koumoku.checked = False
            .Add(koumoku)


            '商品種別名
            koumoku.Initialize()
            koumoku.JpnColNm = "商品種別名"
            koumoku.SqlColNm = "HIN_SYU_NM"
            koumoku.XlsDataType = MstDef.defMstListExcelFormat.xlText
            koumoku.checked = False
            .Add(koumoku)

            '商品種別略名
            koumoku.Initialize()
            koumoku.JpnColNm = "商品種別略名"
            koumoku.SqlColNm = "HIN_SYU_RM"
            koumoku.XlsDataType = MstDef.defMstListExcelFormat.xlText
            koumoku.checked = False
            .Add(koumoku)


            '表示順
            koumoku.Initialize()
            koumoku.JpnColNm = "表示順"
            koumoku.SqlColNm = "JUNJO"
            koumoku.XlsDataType = MstDef.defMstListExcelFormat.xlText
            koumoku.checked = False
            .Add(koumoku)

            '使用区分
            koumoku.Initialize()
            koumoku.JpnColNm = "使用区分"
            koumoku.SqlColNm = "SIYO_KBN_NM"
            koumoku.XlsDataType = MstDef.defMstListExcelFormat.xlText
            koumoku.checked = False
            .Add(koumoku)

            ' 会計ソフト別
            If m_canUseYayoi Then

                '弥生貸方科目
                koumoku.Initialize()
                koumoku.JpnColNm = "弥生_売上勘定科目"
                koumoku.SqlColNm = "YAYOI_KASI_KMK"
                koumoku.XlsDataType = MstDef.defMstListExcelFormat.xlText
                koumoku.checked = False
                .Add(koumoku)

                '弥生貸方補助科目
                koumoku.Initialize()
                koumoku.JpnColNm = "弥生_売上補助科目"
                koumoku.SqlColNm = "YAYOI_KASI_HJO"
                koumoku.XlsDataType = MstDef.defMstListExcelFormat.xlText
                koumoku.checked = False
                .Add(koumoku)

            ElseIf m_canUseBugyo_i Then
                '奉行貸方科目
                koumoku.Initialize()
                koumoku.JpnColNm = "奉行_売上勘定科目"
                koumoku.SqlColNm = "BUGYO_KASI_KMK"
                koumoku.XlsDataType = MstDef.defMstListExcelFormat.xlText
                koumoku.checked = False
                .Add(koumoku)

                '奉行貸方補助科目
                koumoku.Initialize()
                koumoku.JpnColNm = "奉行_売上補助科目"
                koumoku.SqlColNm = "BUGYO_KASI_HJO"
                koumoku.XlsDataType = MstDef.defMstListExcelFormat.xlText
                koumoku.checked = False
                .Add(koumoku)

            ElseIf m_canUseDaijin Then
                ' 大臣貸方科目
                koumoku.Initialize()
                koumoku.JpnColNm = "大臣_売上勘定科目"
                koumoku.SqlColNm = "DAIJIN_KASI_KMK"
                koumoku.XlsDataType = MstDef.defMstListExcelFormat.xlText
                koumoku.checked = False
                .Add(koumoku)

                '大臣貸方補助科目
                koumoku.Initialize()
                koumoku.JpnColNm = "大臣_売上補助科目"
                koumoku.SqlColNm = "DAIJIN_KASI_HJO"
                koumoku.XlsDataType = MstDef.defMstListExcelFormat.xlText
                koumoku.checked = False
                .Add(koumoku)

            End If

            '登録日時
            koumoku.Initialize()
            koumoku.JpnColNm = "登録日時"
            koumoku.SqlColNm = "TRK_YMD"
            koumoku.XlsDataType = MstDef.defMstListExcelFormat.xlGeneral
            koumoku.checked = False
            .Add(koumoku)

            '更新日時
            koumoku.Initialize()
            koumoku.JpnColNm = "更新日時"
            koumoku.SqlColNm = "MNT_YMD"
            koumoku.XlsDataType = MstDef.defMstListExcelFormat.xlGeneral
            koumoku.checked = False
            .Add(koumoku)

            ' 入力担当者
            koumoku.Initialize()
            koumoku.JpnColNm = "入力担当者コード"
            koumoku.SqlColNm = "INPMAN"
            koumoku.XlsDataType = MstDef.defMstListExcelFormat.xlText
            koumoku.checked = False
            .Add(koumoku)

            '更新回数
            koumoku.Initialize()
            koumoku.JpnColNm = "更新回数"
            koumoku.SqlColNm = "CNTER"
            koumoku.XlsDataType = MstDef.defMstListExcelFormat.xlGeneral
            koumoku.checked = False
            .Add(koumoku)

        End With

    End Sub

    ''' <summary>
    ''' Fetches every record into a DataSet through GetHinSyu and writes it with OfficeOpenXml, one
    ''' worksheet column per PI_OutList entry. Row 1 holds the JpnColNm headers and data starts at
    ''' row 2. A column is numeric only when it is xlGeneral with a non-empty FormatStr; every other
    ''' column uses text format @ with trimmed values and CRLF replaced by a space. Returns RTN_OK,
    ''' or RTN_ERR with PO_ErrMsg set.
    ''' </summary>
    Private Function MakeExcel_Direct(ByRef PI_OutList As List(Of MstDef.gtypMstListKoumoku), _
                                        ByRef PI_FileNm As String, _
                                        ByRef PO_ErrMsg As String) As Integer
        '機能: 商品種別マスタよりデータを取得し、エクセルファイルにデータを書き込む
        '引数: PI_OutList, PI_FileNm, PO_ErrMsg
        '戻値: 0   - 正常
        '      0以外 - エラー
        '機能説明:

        Dim wkDs As DataSet = Nothing
        Dim rowCnt As Integer
        Dim rowcntMax As Integer

        Dim rtnSts As Integer = RTN_ERR

        Try

            PO_ErrMsg = ""

            wkDs = New DataSet

            'データ取得呼び出し
            Dim stRtn As Integer

            stRtn = m_clsHinSyu.GetHinSyu(wkDs, "", PO_ErrMsg)

            If stRtn < RTN_OK Then
                Exit Try
            ElseIf stRtn = 15 Then

                ' A return of 15 from GetHinSyu is reported as no data to output, and nothing is
                ' written.
                PO_ErrMsg = "出力するデータがありません"

                Exit Try
            End If

            '既存のエクセルファイルを削除
            Dim sFileInfo As New System.IO.FileInfo(PI_FileNm)
            If sFileInfo.Exists = True Then
                sFileInfo.Delete()
                sFileInfo = New System.IO.FileInfo(PI_FileNm)
            End If

            ' Any existing target file is deleted first and a fresh FileInfo is made, so
            ' ExcelPackage starts from an empty workbook containing only Sheet1.
            Using xlsPackage As New OfficeOpenXml.ExcelPackage(sFileInfo)
                Dim xlsWorksheet As ExcelWorksheet
                xlsWorksheet = xlsPackage.Workbook.Worksheets.Add("Sheet1")

                ' 1行目設定
                rowcntMax = 1
                For cnt As Integer = 0 To PI_OutList.Count - 1

                    xlsWorksheet.Cells(rowcntMax, cnt + 1).Value = PI_OutList(cnt).JpnColNm
                    xlsWorksheet.Column(cnt + 1).Style.Font.Name = "Meiryo UI"

                    If PI_OutList(cnt).XlsDataType = MstDef.defMstListExcelFormat.xlGeneral _
                        AndAlso PI_OutList(cnt).FormatStr <> "" Then

                        xlsWorksheet.Column(cnt + 1).Style.Numberformat.Format = PI_OutList(cnt).FormatStr

                    Else

                        ' The column format is set before values are written, so text columns keep
                        ' leading zeros in codes.
                        xlsWorksheet.Column(cnt + 1).Style.Numberformat.Format = "@"

                    End If

                Next

                ' 2行目以降
                rowcntMax += 1

                ' 行ループ
                For rowCnt = 0 To wkDs.Tables(0).Rows.Count - 1

                    ' Example: three records give header row 1 and data rows 2 to 4, leaving
                    ' rowcntMax at 5.
                    Dim wkDr As DataRow = wkDs.Tables(0).Rows.Item(rowCnt)

                    ' 列ループ
                    For colCnt As Integer = 0 To PI_OutList.Count - 1

                        Dim wkClName As String = PI_OutList(colCnt).SqlColNm
                        Dim wkJpnName As String = PI_OutList(colCnt).JpnColNm

                        If PI_OutList(colCnt).XlsDataType = MstDef.defMstListExcelFormat.xlGeneral And PI_OutList(colCnt).FormatStr <> "" Then
                            If wkDr.IsNull(wkClName) <> True Then

                                ' Null numeric cells become 0 and null text cells become an empty
                                ' string, so no data cell is left unset.
                                xlsWorksheet.Cells(rowcntMax, colCnt + 1).Value = CDec(wkDr.Item(wkClName))

                            Else
                                xlsWorksheet.Cells(rowcntMax, colCnt + 1).Value = 0

                            End If

                        Else

                            If wkDr.IsNull(wkClName) <> True Then

                                xlsWorksheet.Cells(rowcntMax, colCnt + 1).Value = Replace(CStr(wkDr.Item(wkClName)).Trim, vbCrLf, " ")
                            Else
                                xlsWorksheet.Cells(rowcntMax, colCnt + 1).Value = ""

                            End If

                        End If

                    Next
                    rowcntMax += 1

                Next

                ' 列幅を自動調整し保存
                xlsWorksheet.Cells().AutoFitColumns()
                ' Columns are auto-fitted after all rows are written so the widths reflect the
                ' data. The saved file is then opened with its associated program.
                xlsPackage.Save()
            End Using

            ' 完成したエクセルを表示する
            Process.Start(PI_FileNm)

            ' wkDs is set to Nothing after disposal so the Finally does not dispose it again. On
            ' an early exit, the Finally disposes it instead.
            wkDs.Dispose()
            wkDs = Nothing

            rtnSts = RTN_OK

        Catch ex As Exception
            '例外発生時
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString() & vbCrLf & st.GetMethod.Name
        Finally

            If wkDs IsNot Nothing Then
                wkDs.Dispose()
                wkDs = Nothing
            End If

        End Try

        Return rtnSts

    End Function
#End Region

#Region "エラーチェック"

#End Region

End Class
