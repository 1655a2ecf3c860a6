' Shows the rows of FK08.m_FK08Info in a grid so the user can pick a registered unit price for
' sales or purchasing. The user can scale that price by a period multiplier (rental sales only)
' and by a customer or supplier rate percentage, and the form writes the adopted price back to
' FK08.m_FK08Info. The constructor runs MyInitialize, which sets up the grid and combo, sets
' control visibility by TnkType and fills the grid. It then calls spd1_LeaveCell once for the
' initial cell so the labels start filled. Afterwards the cell-move, combo and two editor handlers
' share m_SelTnk (the chosen cell's price data) and m_nKihonTnk (the base price), and each
' recomputes the base and adopted price labels from them. SelectData copies the adopted price back
' and closes the form.
Imports GrapeCity.Win.Editors
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports FarPoint.Win.Spread.Model
Imports System.Runtime.InteropServices

Public Class FRM_FK08
    ''' <summary>
    ''' Caption for every error message box the form shows.
    ''' </summary>
    Const C_GAMEN_NAME As String = "売上/仕入単価計算"

    ''' <summary>
    ''' 選択された単価情報を保持する構造体。
    ''' </summary>
    Private Structure typSelTnk
        ''' <summary>
        ''' Registered price of the selected cell, copied from the row's TrkTnk when the cursor
        ''' lands in column 0.
        ''' </summary>
        Dim Kin As Decimal
        ''' <summary>
        ''' True only when the selected cell holds a usable price; when False the base and adopted
        ''' price labels stay blank.
        ''' </summary>
        Dim CanSelect As Boolean
        ''' <summary>
        ''' Whether the selected cell's price may be scaled by the rate percentage, together with
        ''' the caller's IsUseTkaKakeRate flag.
        ''' </summary>
        Dim IsUseTkaKakerate As Boolean
        ''' <summary>
        ''' Resets to "nothing selected": zero price, not selectable, no rate.
        ''' </summary>
        Public Sub Initialize()
            Me.Kin = 0
            Me.CanSelect = False
            Me.IsUseTkaKakerate = False
        End Sub
    End Structure

    ''' <summary>
    ''' Number format for all price labels and cells, built in MyInitialize from the display decimal
    ''' count.
    ''' </summary>
    Private m_sTnkFormat As String

    ''' <summary>
    ''' Data of the cell the cursor last entered; columns other than 0 reset it to the empty state.
    ''' </summary>
    Private m_SelTnk As typSelTnk = Nothing
    ''' <summary>
    ''' Base price before the rate percentage: either the registered price times the multiplier
    ''' (rounded) or a period entry's fixed price. Every handler derives the adopted price from it.
    ''' </summary>
    Private m_nKihonTnk As Decimal = Nothing

    ''' <summary>
    ''' Background for cells holding a selectable price; other cells use
    ''' SpdComm.spdDeathRowBackColor.
    ''' </summary>
    Private m_CellBackColor_CanSelect As Color = Color.White

#Region "初期処理"
    ''' <summary>
    ''' コンストラクタ
    ''' </summary>
    Public Sub New()
        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' Collects an error either from MyInitialize's out parameter or from an exception caught
        ' here.
        Dim strErrMsg As String = ""

        Try
            MyInitialize(strErrMsg)

        Catch ex As Exception
            ' Frame 0 is this constructor, so the message ends with this class and method name.
            With New StackTrace().GetFrame(0) : strErrMsg = ex.Message & vbCrLf & vbCrLf & .GetMethod().ReflectedType.ToString & vbCrLf & .GetMethod().Name : End With

        Finally
            ' Any error message is shown, and DialogResult becomes Abort so the caller can tell
            ' the form did not initialise.
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.DialogResult = DialogResult.Abort
            End If

        End Try

    End Sub

    ''' <summary>
    ''' 初期処理
    ''' </summary>
    ''' <param name="PO_ErrMsg">[  OUT] エラーメッセージ</param>
    ''' <returns>処理結果[0:正常終了　0以外:エラー]</returns>
    Private Function MyInitialize(ByRef PO_ErrMsg As String) As Integer

        ' Stays -255 unless every step completes; each Exit Try leaves the failing step's message
        ' in PO_ErrMsg.
        MyInitialize = -255
        Try
            '-------------------------------------------------------------
            '初期化
            '-------------------------------------------------------------
            PO_ErrMsg = ""

            ' スプレッドシートタブの表示/非表示をすべて隠す
            spd1.TabStripPolicy = TabStripPolicy.Never

            'スプレッドをストレッチさせる
            spd1.Dock = DockStyle.Fill

            'スプレッドのフォーカス枠を非表示にする(スペースキー押下時に表示されるため)
            SpdComm.SetFocusIndicator(spd1)

            'キー入力のイベントをマッピングする（数値をセットしてEnter下を押したとき、rangeオブジェクトのコピーをさせない）
            SpdComm.ChangeInputmap(spd1)
            '-------------------------------------------------------------
            'spd1初期化
            '-------------------------------------------------------------
            With spd1_Main
                '列ヘッダーの行の幅は可変
                .Columns(-1).Resizable = True
                '行ヘッダーの列の幅は固定
                .RowHeader.Columns(-1).Resizable = False
                'データの行の高さは固定
                .Rows.Default.Height = 21
                'データの行の幅は固定
                .Rows(-1).Resizable = False
                '列ヘッダーの行高さ固定
                .ColumnHeader.Rows(-1).Resizable = False

                ' Normal mode with single-cell selection, so one price cell at a time is current.
                .OperationMode = OperationMode.Normal
                spd1.SelectionBlockOptions = SelectionBlockOptions.Cells
                .SelectionPolicy = Model.SelectionPolicy.Single

                ' Columns are not generated from data; SpdDataSetting fills the cells by hand.
                .AutoGenerateColumns = False
                .DataAutoCellTypes = False
                .DataAutoSizeColumns = False
                .DataSource = Nothing

            End With

            '------------------------------------------------------
            ' コントロールの個別設定をする
            '------------------------------------------------------
            SetNrmCtlProperty()

            '------------------------------------------------------
            ' ショートカット初期化処理
            '------------------------------------------------------
            If SetShortcutsAll(PO_ErrMsg) <> 0 Then
                ' A failing step stops initialisation and keeps the -255 result.
                Exit Try
            End If

            '単価表示書式
            If FK01.gKetaTANKA_SYOSU_DISP > 0 Then
                ' For example, gKetaTANKA_SYOSU_DISP = 2 gives "#,##0.00", so 1234.5 shows as
                ' "1,234.50".
                m_sTnkFormat = "#,##0." & New String("0"c, FK01.gKetaTANKA_SYOSU_DISP)
            Else
                m_sTnkFormat = "#,##0"
            End If


            ' The combo must be filled before its SelectedIndex is set below and before
            ' SpdDataSetting's LeaveCell call reads it.
            If SetCombo_KikanTnk(PO_ErrMsg) <> 0 Then
                Exit Try
            End If

            ' Cleared before the grid is filled, so the first LeaveCell call starts from no
            ' selection.
            m_SelTnk.Initialize()
            With FK08.m_FK08Info
                '単価区分によって、表示のデフォルトを切替
                Select Case .TnkType
                    ' Only Uri_Rental shows the period combo, the multiplier and the base price
                    ' label; the other three types hide them.
                    Case FK08.FK08TnkType.Uri_Hanbai
                        Me.Text = "売上単価計算"
                        lblTnkType.Text = "販売単価"
                        lblKikanTnk_Title.Visible = False
                        With cboKikanTnk
                            .Enabled = False
                            .Visible = False
                        End With
                        lblKakerit_Title.Visible = False
                        With txtKakerit
                            .Enabled = False
                            .Visible = False
                        End With
                        lblKakerit_Bai.Visible = False
                        lblKihonTnk_Title.Visible = False
                        lblKihonTnk.Visible = False
                    Case FK08.FK08TnkType.Uri_Rental
                        Me.Text = "売上単価計算"
                        lblTnkType.Text = "レンタル単価"
                        lblKikanTnk_Title.Visible = True
                        With cboKikanTnk
                            .Enabled = True
                            .Visible = True
                        End With
                        lblKakerit_Title.Visible = True
                        With txtKakerit
                            .Enabled = True
                            .Visible = True
                        End With
                        lblKakerit_Bai.Visible = True
                        lblKihonTnk_Title.Visible = True
                        lblKihonTnk.Visible = True
                    Case FK08.FK08TnkType.Sir_Hanbai
                        Me.Text = "仕入単価計算"
                        lblTnkType.Text = "販売単価"
                        lblKikanTnk_Title.Visible = False
                        With cboKikanTnk
                            .Enabled = False
                            .Visible = False
                        End With
                        lblKakerit_Title.Visible = False
                        With txtKakerit
                            .Enabled = False
                            .Visible = False
                        End With
                        lblKakerit_Bai.Visible = False
                        lblKihonTnk_Title.Visible = False
                        lblKihonTnk.Visible = False
                    Case FK08.FK08TnkType.Sir_Rental
                        Me.Text = "仕入単価計算"
                        lblTnkType.Text = "レンタル単価"
                        lblKikanTnk_Title.Visible = False
                        With cboKikanTnk
                            .Enabled = False
                            .Visible = False
                        End With
                        lblKakerit_Title.Visible = False
                        With txtKakerit
                            .Enabled = False
                            .Visible = False
                        End With
                        lblKakerit_Bai.Visible = False
                        lblKihonTnk_Title.Visible = False
                        lblKihonTnk.Visible = False
                End Select
                ' The rate title names the supplier for the purchasing types and the customer for
                ' the sales types.
                Select Case .TnkType
                    Case FK08.FK08TnkType.Sir_Hanbai,
                             FK08.FK08TnkType.Sir_Rental
                        lblTkaKakeRate_Title.Text = "仕入先掛率"
                    Case Else
                        lblTkaKakeRate_Title.Text = "得意先掛率"
                End Select
            End With
            ' For rental sales the passed period index is used only when it is within the combo's
            ' range. The multiplier stays visible only for a rate-type (Rit) period; otherwise it
            ' is fixed at 1 and hidden.
            If FK08.m_FK08Info.TnkType = FK08.FK08TnkType.Uri_Rental Then
                If FK08.m_FK08Info.KikanIdx >= 0 AndAlso FK08.m_FK08Info.KikanIdx < cboKikanTnk.Items.Count Then
                    cboKikanTnk.SelectedIndex = FK08.m_FK08Info.KikanIdx   ' 構造体フィールド.KikanIdxを直接参照すると、SelectedIndexChangedイベントが発生しない
                    ' A rate-type period takes its stored multiplier; any other period type uses a
                    ' fixed price, so the multiplier is neutral.
                    If FK08.m_FK08Info.KikanTnkLst(FK08.m_FK08Info.KikanIdx).KIKAN_TNK_FL = FKDef.genmKikanTnkFl.Rit Then
                        txtKakerit.Value = FK08.m_FK08Info.KikanTnkLst(FK08.m_FK08Info.KikanIdx).KAKERIT
                    Else
                        txtKakerit.Value = 1
                        lblKakerit_Title.Visible = False
                        With txtKakerit
                            .Enabled = False
                            .Visible = False
                        End With
                        lblKakerit_Bai.Visible = False
                    End If
                Else
                    ' With no valid period, nothing is selected and LeaveCell falls back to the
                    ' raw registered price.
                    cboKikanTnk.SelectedIndex = -1
                    txtKakerit.Value = 1
                    lblKakerit_Title.Visible = False
                    With txtKakerit
                        .Enabled = False
                        .Visible = False
                    End With
                    lblKakerit_Bai.Visible = False
                End If
            End If

            ' Initial rate percentage supplied by the caller.
            txtTkaKakeRate.Value = FK08.m_FK08Info.TKA_KAKE_RATE

            ' Blanked so the LeaveCell call inside SpdDataSetting fills them for the initial cell.
            lblKihonTnk.Text = ""
            lblSaiyouTnk.Text = ""

            '------------------------------------------------------
            'スプレッドセッティング
            '------------------------------------------------------
            If SpdDataSetting(PO_ErrMsg) <> 0 Then
                Exit Try
            End If


            With FK08.m_FK08Info
                ' When the first period entry is of the registered-price type, the selection group
                ' is hidden and the form shrinks by the group's height.
                If .KikanTnkLst IsNot Nothing AndAlso .KikanTnkLst.Count > 0 AndAlso
                        .KikanTnkLst(0).KIKAN_TNK_FL = FKDef.genmKikanTnkFl.Tnk Then
                    '登録単価で作成する場合

                    With grpSelect
                        ' The form height is reduced while the group's Height still holds its
                        ' laid-out value.
                        Me.Height -= .Height
                        .Enabled = False
                        .Visible = False
                    End With

                End If
            End With

            ' Reached only when every step succeeded.
            MyInitialize = 0

        Catch ex As Exception
            With New StackTrace().GetFrame(0) : PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & .GetMethod().ReflectedType.ToString & vbCrLf & .GetMethod().Name : End With
        End Try

    End Function

    ''' <summary>
    ''' Escape acts like Cancel and F5 like OK, each only while its button is enabled; focus moves
    ''' to the button before its action runs.
    ''' </summary>
    Private Sub FRM_FK08_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown

        Select Case e.KeyCode

            Case Keys.Escape
                If btnCancel.Enabled Then
                    e.Handled = True

                    btnCancel.Focus()
                    Me.Close()
                End If

            Case Keys.F5
                If btnOk.Enabled Then
                    e.Handled = True

                    btnOk.Focus()
                    SelectData()
                End If

        End Select

    End Sub

    ''' <summary>
    ''' Enter in the grid moves focus to the next control instead of staying in the grid.
    ''' </summary>
    Private Sub spd1_KeyDown(sender As Object, e As KeyEventArgs) Handles spd1.KeyDown
        If e.KeyCode = Keys.Enter Then
            e.Handled = True
            Me.SelectNextControl(sender, True, True, True, True)
        End If
    End Sub

#End Region

#Region "再描画処理"
    ''' <summary>
    ''' Uses the destination cell (NewRow and NewColumn), not the cell being left. It recomputes the
    ''' base price, the rate visibility, the adopted price and the OK button state.
    ''' </summary>
    Private Sub spd1_LeaveCell(sender As Object, e As LeaveCellEventArgs) Handles spd1.LeaveCell
        Dim bUseTkaKakerate As Boolean = False
        Dim nSaiyouTnk As Decimal = 0

        ' Only column 0 holds prices; any other column clears the selection.
        Select Case e.NewColumn
            Case 0
                With FK08.m_FK08Info.Rows(e.NewRow).TrkTnk
                    m_SelTnk.Kin = .Kin
                    m_SelTnk.CanSelect = .CanSelect
                    m_SelTnk.IsUseTkaKakerate = .IsUseTkaKakeRate
                End With
            Case Else
                With m_SelTnk
                    .Kin = 0
                    .CanSelect = False
                    .IsUseTkaKakerate = False
                End With
        End Select
        bUseTkaKakerate = m_SelTnk.IsUseTkaKakerate

        ' A period only matters for rental sales; every other type uses the registered price
        ' unchanged.
        If FK08.m_FK08Info.TnkType = FK08.FK08TnkType.Uri_Rental Then
            If cboKikanTnk.SelectedIndex >= 0 Then
                With FK08.m_FK08Info
                    ' Rate-type period: base = price × multiplier, rounded to the display decimals
                    ' with the KNG_HSU_FL rule. For example, 1000 × 1.50 gives 1500.
                    If .KikanTnkLst(cboKikanTnk.SelectedIndex).KIKAN_TNK_FL = FKDef.genmKikanTnkFl.Rit Then
                        m_nKihonTnk = m_SelTnk.Kin * txtKakerit.Value.Value
                        m_nKihonTnk = Com07.COM07_RoundDecimal(m_nKihonTnk, FK01.gKetaTANKA_SYOSU_DISP, FK08.m_FK08Info.KNG_HSU_FL, False)
                        If m_SelTnk.CanSelect Then
                            lblKihonTnk.Text = Format(m_nKihonTnk, m_sTnkFormat)
                        Else
                            lblKihonTnk.Text = ""
                        End If
                    Else
                        ' Fixed-price period: the base comes from the period entry (tax-inclusive
                        ' or tax-exclusive per ZeiType) whatever the selected cell. The rate is
                        ' then always allowed.
                        If .ZeiType = FK08.FK08ZeiType.Komi Then
                            m_nKihonTnk = .KikanTnkLst(cboKikanTnk.SelectedIndex).TNK_KOMI
                        Else
                            m_nKihonTnk = .KikanTnkLst(cboKikanTnk.SelectedIndex).TNK_NUKI
                        End If
                        lblKihonTnk.Text = Format(m_nKihonTnk, m_sTnkFormat)
                        bUseTkaKakerate = True
                    End If
                End With
            Else
                ' Rental sales with no period selected use the registered price as is.
                m_nKihonTnk = m_SelTnk.Kin
                If m_SelTnk.CanSelect Then
                    lblKihonTnk.Text = Format(m_nKihonTnk, m_sTnkFormat)
                Else
                    lblKihonTnk.Text = ""
                End If
            End If
        Else
            m_nKihonTnk = m_SelTnk.Kin
            If m_SelTnk.CanSelect Then
                lblKihonTnk.Text = Format(m_nKihonTnk, m_sTnkFormat)
            Else
                lblKihonTnk.Text = ""
            End If
        End If

        ' The rate box is shown only when both the caller's flag and the cell or period flag allow
        ' it.
        If FK08.m_FK08Info.IsUseTkaKakeRate AndAlso bUseTkaKakerate Then     '単価参照パターンで変わる
            lblTkaKakeRate_Title.Visible = True
            txtTkaKakeRate.Visible = True
            lblTkaKakeRate_Per.Visible = True
        Else
            lblTkaKakeRate_Title.Visible = False
            txtTkaKakeRate.Visible = False
            lblTkaKakeRate_Per.Visible = False
        End If
        ' A blank base label means no selectable price, so the adopted price is blanked too.
        If IsNumeric(lblKihonTnk.Text) Then
            If FK08.m_FK08Info.IsUseTkaKakeRate AndAlso bUseTkaKakerate Then
                ' Percentage applied and rounded. For example, base 1500 at 80 gives 1500 × 80 /
                ' 100 = 1200.
                nSaiyouTnk = m_nKihonTnk * txtTkaKakeRate.Value.Value / 100
                nSaiyouTnk = Com07.COM07_RoundDecimal(nSaiyouTnk, FK01.gKetaTANKA_SYOSU_DISP, FK08.m_FK08Info.KNG_HSU_FL, False)
            Else
                nSaiyouTnk = m_nKihonTnk
            End If
            lblSaiyouTnk.Text = Format(nSaiyouTnk, m_sTnkFormat)
        Else
            lblSaiyouTnk.Text = ""
        End If
        ' OK is enabled only when an adopted price could be computed.
        btnOk.Enabled = IsNumeric(lblSaiyouTnk.Text)

    End Sub

    ''' <summary>
    ''' Runs only while the combo is visible, so it does nothing for types that hide it. It indexes
    ''' KikanTnkLst by the combo index, which SetCombo_KikanTnk keeps equal.
    ''' </summary>
    Private Sub cboKikanTnk_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboKikanTnk.SelectedIndexChanged
        Dim nSaiyouTnk As Decimal = 0

        If cboKikanTnk.Visible Then
            With FK08.m_FK08Info
                ' Rate-type period: the multiplier is shown with the entry's value, and the rate
                ' follows the selected cell. The handler below then recomputes both prices.
                If .KikanTnkLst(cboKikanTnk.SelectedIndex).KIKAN_TNK_FL = FKDef.genmKikanTnkFl.Rit Then
                    txtKakerit.Value = .KikanTnkLst(cboKikanTnk.SelectedIndex).KAKERIT
                    lblKakerit_Title.Visible = True
                    With txtKakerit
                        .Enabled = True
                        .Visible = True
                    End With
                    lblKakerit_Bai.Visible = True
                    If FK08.m_FK08Info.IsUseTkaKakeRate AndAlso
                           m_SelTnk.IsUseTkaKakerate Then
                        lblTkaKakeRate_Title.Visible = True
                        txtTkaKakeRate.Visible = True
                        lblTkaKakeRate_Per.Visible = True
                    Else
                        lblTkaKakeRate_Title.Visible = False
                        txtTkaKakeRate.Visible = False
                        lblTkaKakeRate_Per.Visible = False
                    End If
                    txtKakerit_ModifiedChanged(txtKakerit, Nothing)
                Else
                    ' Fixed-price period: the multiplier is fixed at 1 and hidden. The base comes
                    ' from the entry, and the rate depends only on the caller's flag, not on the
                    ' selected cell.
                    txtKakerit.Value = 1
                    lblKakerit_Title.Visible = False
                    With txtKakerit
                        .Enabled = False
                        .Visible = False
                    End With
                    lblKakerit_Bai.Visible = False
                    If .ZeiType = FK08.FK08ZeiType.Komi Then
                        m_nKihonTnk = .KikanTnkLst(cboKikanTnk.SelectedIndex).TNK_KOMI
                    Else
                        m_nKihonTnk = .KikanTnkLst(cboKikanTnk.SelectedIndex).TNK_NUKI
                    End If
                    lblKihonTnk.Text = Format(m_nKihonTnk, m_sTnkFormat)
                    If FK08.m_FK08Info.IsUseTkaKakeRate Then
                        lblTkaKakeRate_Title.Visible = True
                        txtTkaKakeRate.Visible = True
                        lblTkaKakeRate_Per.Visible = True
                    Else
                        lblTkaKakeRate_Title.Visible = False
                        txtTkaKakeRate.Visible = False
                        lblTkaKakeRate_Per.Visible = False
                    End If
                    ' The rate box's visibility, set just above, decides whether the percentage is
                    ' applied.
                    If txtTkaKakeRate.Visible Then
                        nSaiyouTnk = m_nKihonTnk * txtTkaKakeRate.Value.Value / 100
                        nSaiyouTnk = Com07.COM07_RoundDecimal(nSaiyouTnk, FK01.gKetaTANKA_SYOSU_DISP, FK08.m_FK08Info.KNG_HSU_FL, False)
                    Else
                        nSaiyouTnk = m_nKihonTnk
                    End If
                    lblSaiyouTnk.Text = Format(nSaiyouTnk, m_sTnkFormat)
                End If
            End With
        End If

    End Sub

    ''' <summary>
    ''' Recomputes the base as registered price × multiplier and then the adopted price. When the
    ''' selected cell is not selectable, both labels are blanked. cboKikanTnk_SelectedIndexChanged
    ''' also calls it directly.
    ''' </summary>
    Private Sub txtKakerit_ModifiedChanged(sender As Object, e As EventArgs) Handles txtKakerit.ModifiedChanged
        Dim nSaiyouTnk As Decimal = 0

        If txtKakerit.Visible Then
            If m_SelTnk.CanSelect Then
                m_nKihonTnk = m_SelTnk.Kin * txtKakerit.Value.Value
                m_nKihonTnk = Com07.COM07_RoundDecimal(m_nKihonTnk, FK01.gKetaTANKA_SYOSU_DISP, FK08.m_FK08Info.KNG_HSU_FL, False)
                lblKihonTnk.Text = Format(m_nKihonTnk, m_sTnkFormat)
                If txtTkaKakeRate.Visible Then
                    nSaiyouTnk = m_nKihonTnk * txtTkaKakeRate.Value.Value / 100
                    nSaiyouTnk = Com07.COM07_RoundDecimal(nSaiyouTnk, FK01.gKetaTANKA_SYOSU_DISP, FK08.m_FK08Info.KNG_HSU_FL, False)
                Else
                    nSaiyouTnk = m_nKihonTnk
                End If
                lblSaiyouTnk.Text = Format(nSaiyouTnk, m_sTnkFormat)
            Else
                lblKihonTnk.Text = ""
                lblSaiyouTnk.Text = ""
            End If
        End If
        ' Clearing Modified lets the next edit change the flag again and raise this event.
        txtKakerit.Modified = False

    End Sub

    ''' <summary>
    ''' Only the adopted price changes: base × rate / 100, rounded. It stays blank while there is no
    ''' numeric base.
    ''' </summary>
    Private Sub txtTkaKakeRate_ModifiedChanged(sender As Object, e As EventArgs) Handles txtTkaKakeRate.ModifiedChanged
        Dim nSaiyouTnk As Decimal = 0

        If txtTkaKakeRate.Visible Then
            If IsNumeric(lblKihonTnk.Text) Then
                nSaiyouTnk = m_nKihonTnk * txtTkaKakeRate.Value.Value / 100
                nSaiyouTnk = Com07.COM07_RoundDecimal(nSaiyouTnk, FK01.gKetaTANKA_SYOSU_DISP, FK08.m_FK08Info.KNG_HSU_FL, False)
                lblSaiyouTnk.Text = Format(nSaiyouTnk, m_sTnkFormat)
            Else
                lblSaiyouTnk.Text = ""
            End If
        End If
        ' Reset so a later edit raises ModifiedChanged again.
        txtTkaKakeRate.Modified = False

    End Sub
#End Region

#Region "ボタン押下"
    ''' <summary>
    ''' OK and F5 both go through SelectData.
    ''' </summary>
    Private Sub btnOk_Click(sender As Object, e As EventArgs) Handles btnOk.Click
        SelectData()
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub
#End Region

#Region "内部処理"

    ''' <summary>
    ''' コントロールの個別設定をする
    ''' </summary>
    Private Sub SetNrmCtlProperty()
        ' Multiplier ranges from 0 to 999 with up to 3 integer digits and 2 decimals, for example
        ' 1.25.
        With txtKakerit
            .orgMinValue = 0
            .orgMaxValue = 999
            .ValueSign = ValueSignControl.Positive
            .SetInputFields(3, 2, "")
            .SetDisplayFields(2, ",")
        End With
        ' Rate is a whole percentage from 0 to 255.
        With txtTkaKakeRate
            .orgMinValue = 0
            .orgMaxValue = 255
            .ValueSign = ValueSignControl.Positive
            .SetInputFields(3, 0, "")
            .SetDisplayFields(0, ",")
        End With

    End Sub

    ''' <summary>
    ''' 全てのショートカットキーをセットする
    ''' </summary>
    ''' <param name="PO_ErrMsg">[  OUT] エラーメッセージ</param>
    ''' <returns>処理結果[0:正常終了　0以外:エラー]</returns>
    Private Function SetShortcutsAll(ByRef PO_ErrMsg As String) As Integer

        ' -255 stays the result if SetShortcuts throws.
        SetShortcutsAll = -255
        Dim lstIgnoreControls As New List(Of String)
        Try
            '-------------------------------------------------------------
            '初期化
            '-------------------------------------------------------------
            PO_ErrMsg = ""

            ' No control is excluded, so the list passed on is empty.
            lstIgnoreControls.Clear()

            '===========================================================================
            'ショートカットキー設定（ShortcutsにはCtrl+/のみ指定可能 他のキー設定は無視される）
            '===========================================================================
            CtlDef.SetShortcuts(Me, GcShortcut1, lstIgnoreControls.ToArray, True)

            SetShortcutsAll = 0

        Catch ex As Exception
            With New StackTrace().GetFrame(0) : PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & .GetMethod().ReflectedType.ToString & vbCrLf & .GetMethod().Name : End With
        End Try

    End Function

    ''' <summary>
    ''' コンボボックスに期間名をセットする
    ''' </summary>
    ''' <param name="PO_ErrMsg">[  OUT] エラーメッセージ</param>
    ''' <returns>処理結果[0:正常終了　0以外:エラー]</returns>
    Private Function SetCombo_KikanTnk(ByRef PO_ErrMsg As String) As Integer

        SetCombo_KikanTnk = -255
        Try
            PO_ErrMsg = ""

            ' Periods are added in list order, so a combo index equals its KikanTnkLst index,
            ' which every handler relies on.
            cboKikanTnk.Items.Clear()


            With FK08.m_FK08Info
                If .KikanTnkLst IsNot Nothing AndAlso .KikanTnkLst.Count > 0 Then
                    Dim nIdx As Integer

                    For nIdx = 0 To .KikanTnkLst.Count - 1
                        With .KikanTnkLst(nIdx)
                            cboKikanTnk.AddList(.KIKAN_NM.Trim, Nothing)
                        End With
                    Next
                End If

            End With

            SetCombo_KikanTnk = 0

        Catch ex As Exception
            With New StackTrace().GetFrame(0) : PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & .GetMethod().ReflectedType.ToString & vbCrLf & .GetMethod().Name : End With
        End Try

    End Function
    ''' <summary>
    ''' スプレッドのデータ設定・描画処理
    ''' </summary>
    ''' <param name="PO_ErrMsg">[  OUT] エラーメッセージ</param>
    ''' <returns>処理結果[0:正常終了　0以外:エラー]</returns>
    Private Function SpdDataSetting(ByRef PO_ErrMsg As String) As Integer

        ' Stays -255 if filling the grid or the initial LeaveCell call throws.
        SpdDataSetting = -255
        Try
            '-------------------------------------------------------------
            '初期化
            '-------------------------------------------------------------
            PO_ErrMsg = ""

            With spd1_Main
                ' One grid row per Rows element, including hidden ones, so a grid row number is
                ' also the Rows index that LeaveCell reads through e.NewRow.
                .RowCount = FK08.m_FK08Info.Rows.Length
                ' The column header names whether registered prices include or exclude tax.
                If FK08.m_FK08Info.ZeiType = FK08.FK08ZeiType.Komi Then
                    .Columns(0).Label = "登録税込単価"
                Else
                    .Columns(0).Label = "登録税抜単価"
                End If

                Dim typRowInfo As FK08.gtypFK08RowInfo
                For nRow As Integer = 0 To FK08.m_FK08Info.Rows.Length - 1
                    typRowInfo = FK08.m_FK08Info.Rows(nRow)
                    If typRowInfo.IsVisible Then
                        .Rows(nRow).Visible = True
                        .Rows(nRow).Label = typRowInfo.Title

                        ' .Cells(nRow, 0).ValueをセットしてからBackColorを設定する
                        With .Cells(nRow, 0)
                            ' Selectable prices get the normal background and formatted text;
                            ' other cells are greyed and blank, so LeaveCell leaves the labels
                            ' empty for them.
                            If typRowInfo.TrkTnk.CanSelect Then
                                .BackColor = m_CellBackColor_CanSelect
                                .Value = Format(typRowInfo.TrkTnk.Kin, m_sTnkFormat)
                            Else
                                .BackColor = SpdComm.spdDeathRowBackColor
                                .Value = ""
                            End If
                        End With
                    Else
                        .Rows(nRow).Visible = False
                    End If
                Next

                ' Initial cursor position comes from the caller and is scrolled into view.
                .SetActiveCell(FK08.m_FK08Info.InitRowIdx, FK08.m_FK08Info.InitColIdx)

                spd1.ShowActiveCell(VerticalPosition.Nearest, HorizontalPosition.Nearest)

            End With

            ' Argument with only the destination cell set, so the handler treats the initial cell
            ' as just entered and fills the labels and OK state.
            Dim arg As New LeaveCellEventArgs(Nothing, 0, 0, FK08.m_FK08Info.InitRowIdx, FK08.m_FK08Info.InitColIdx)
            spd1_LeaveCell(spd1, arg)

            SpdDataSetting = 0

        Catch ex As Exception
            With New StackTrace().GetFrame(0) : PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & .GetMethod().ReflectedType.ToString & vbCrLf & .GetMethod().Name : End With
        End Try

    End Function

    ''' <summary>
    ''' 単価を選択する
    ''' </summary>
    Private Sub SelectData()

        ' Only a numeric adopted price is taken. SelectedTnk receives the formatted label text,
        ' and SelectedKikanNm is blank when no period is selected.
        If IsNumeric(lblSaiyouTnk.Text) Then
            With FK08.m_FK08Info
                .SelectedTnk = lblSaiyouTnk.Text
                .SelectedKikanNm = cboKikanTnk.Text.Trim
                ' Set only here, so closing any other way leaves IsSelected as the caller set it.
                .IsSelected = True
            End With
            Me.Close()
        End If
    End Sub
#End Region

End Class
