Option Strict Off
Option Explicit On

''' <summary>
''' マスタデータ参照：検索の実行（バックグラウンド）と、条件・一覧のイベント
''' </summary>
''' <remarks>
''' btnSearch_Click starts bgWorker; DoWork reads the search conditions, runs the Search* sub of
''' the mode into m_ds, and bgWorker_RunWorkerCompleted binds m_ds to spdMain. The Search* subs of
''' the modes whose SQL the FK02 module hands over without a search sub (product, sender, remark,
''' account) are here too, built like SearchToksk: "SELECT [TOP n]" + gstrFK02_Sql (columns, FROM
''' and a WHERE that ends with the company condition) + " AND ..." conditions + ORDER BY.
''' </remarks>
Partial Public Class FRM_FK02_001

#Region "定数定義"
    ''' <summary>正常終了</summary>
    Private Const C_OK As Integer = 0
    ''' <summary>異常終了</summary>
    Private Const C_MAKE_ERROR As Integer = -255
#End Region

#Region "初期化"
    ''' <summary>
    ''' The result set, the picked products of the multi-select mode and the first-character list
    ''' must exist before the first search, which the user can start as soon as the form shows.
    ''' </summary>
    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        m_ds = New DataSet
        m_dtHinMulti = New DataTable
        m_kensakuKana = New String() {}
        m_Aimai = SelectedAimai()
        MyBase.OnLoad(e)
    End Sub
#End Region

#Region "検索（バックグラウンド）"
    ''' <summary>
    ''' 検索処理（バックグラウンドスレッド）
    ''' </summary>
    ''' <remarks>
    ''' The words of txtAimai (split at spaces) must all match; cboBasyo chooses between "contains"
    ''' (a leading %) and "starts with". e.Result is 0; a failed read shows its message from the
    ''' Search* sub and leaves m_ds without a table, which RunWorkerCompleted takes as no result.
    ''' </remarks>
    Private Sub bgWorker_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bgWorker.DoWork

        Dim strMSG As String = ""
        Try
            Dim strBassui() As String = SplitBassui(txtAimai.Text)

            m_Aimai = SelectedAimai()
            If cboBasyo.SelectedIndex = enmBasyo.Hajimaru Then
                m_TopWiidCard = ""
            Else
                m_TopWiidCard = "%"
            End If
            If m_kensakuKana Is Nothing Then m_kensakuKana = New String() {}

            Select Case m_iniFK02Mode
                Case FK02.FK02Mode.Toksk
                    SearchToksk(strBassui)
                Case FK02.FK02Mode.Seqsk
                    SearchSeqsk(strBassui)
                Case FK02.FK02Mode.Sirsk
                    SearchSirsk(strBassui)
                Case FK02.FK02Mode.Sihsk
                    SearchSihsk(strBassui)
                Case FK02.FK02Mode.Nounyu
                    SearchNounyu(strBassui)
                Case FK02.FK02Mode.Chokuso
                    SearchChokuso(strBassui)
                Case FK02.FK02Mode.Unsou
                    SearchUnsou(strBassui)
                Case FK02.FK02Mode.Soufu
                    SearchSoufu(strBassui)
                Case FK02.FK02Mode.Hin, FK02.FK02Mode.Hin_Multi
                    SearchHin(strBassui)
                Case FK02.FK02Mode.Tekiyou
                    SearchTekiyou(strBassui)
                Case FK02.FK02Mode.Koza
                    SearchKoza(strBassui)
            End Select

            ' ImportRow copies values only into columns the target table has, so the pick list takes
            ' the columns of the first result; rows picked earlier keep theirs.
            If m_iniFK02Mode = FK02.FK02Mode.Hin_Multi AndAlso m_ds.Tables.Count > 0 _
                AndAlso m_dtHinMulti.Columns.Count = 0 Then
                m_dtHinMulti = m_ds.Tables(0).Clone()
            End If

        Catch ex As Exception
            ' RunWorkerCompleted binds nothing when m_ds has no table, so the error is shown here.
            Dim st As StackFrame = (New StackTrace).GetFrame(0)
            strMSG = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
            m_ds.Tables.Clear()
        Finally
            If strMSG <> "" Then
                MessageBox.Show(strMSG, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        e.Result = C_OK

    End Sub

    ''' <summary>
    ''' 検索文字列を空白で区切る（空の語は除く）
    ''' </summary>
    Private Function SplitBassui(ByVal PI_Text As String) As String()
        Dim lst As New List(Of String)
        ' An empty box can give Nothing, and Replace keeps Nothing as it is.
        For Each strWord As String In If(PI_Text, "").Replace("　", " ").Split(" "c)
            If strWord.Trim <> "" Then lst.Add(strWord.Trim)
        Next
        Return lst.ToArray()
    End Function

    ''' <summary>
    ''' 検索対象（コード・カナ・名称）
    ''' </summary>
    Private Function SelectedAimai() As enmAimai
        If radBassuiCd.Checked Then
            Return enmAimai.Cd
        ElseIf radBassuiKm.Checked Then
            Return enmAimai.Km
        Else
            Return enmAimai.Nm
        End If
    End Function

    ''' <summary>
    ''' 曖昧検索条件（検索語ごとに AND）
    ''' </summary>
    ''' <param name="PI_Bassui">検索語</param>
    ''' <param name="PI_CdCol">コード列</param>
    ''' <param name="PI_KmCol">カナ列</param>
    ''' <param name="PI_NmCols">名称列（いずれかに一致）</param>
    Private Function MakeWhereAimai(ByVal PI_Bassui() As String, ByVal PI_CdCol As String,
                                    ByVal PI_KmCol As String, ByVal ParamArray PI_NmCols() As String) As String
        Dim strWhere As String = ""
        For Each strBassui As String In PI_Bassui
            If strBassui = "" Then Continue For
            Dim strLike As String = m_TopWiidCard & Com06_ForSql(strBassui, False) & "%"
            Select Case m_Aimai
                Case enmAimai.Cd
                    strWhere &= " AND (LOWER(" & PI_CdCol & ") LIKE LOWER('" & strLike & "') COLLATE Japanese_CI_AS_KS ) "
                Case enmAimai.Km
                    strWhere &= " AND (LOWER(" & PI_KmCol & ") LIKE LOWER(N'" & strLike & "') COLLATE Japanese_CI_AS_KS ) "
                Case Else
                    Dim strOr As String = ""
                    For Each strCol As String In PI_NmCols
                        If strOr <> "" Then strOr &= " OR "
                        strOr &= "(LOWER(" & strCol & ") LIKE LOWER(N'" & strLike & "') COLLATE Japanese_CI_AS_KS )"
                    Next
                    strWhere &= " AND (" & strOr & ")"
            End Select
        Next
        Return strWhere
    End Function

    ''' <summary>
    ''' 50音・英字・数字ボタンの頭文字条件
    ''' </summary>
    Private Function MakeWhereKana(ByVal PI_KmCol As String) As String
        If m_kensakuKana Is Nothing OrElse m_kensakuKana.Length = 0 Then Return ""
        Dim strKana As String = ""
        For i As Integer = 0 To m_kensakuKana.Length - 1
            If i > 0 Then strKana &= " OR "
            strKana &= " " & PI_KmCol & " LIKE N'" & m_kensakuKana(i).Replace("'", "''") & "%' "
        Next
        Return " AND (" & strKana & ") "
    End Function

    ''' <summary>
    ''' 並び順（cboSortKey：0=コード順 1=カナ順、cboSortType：0=昇順 1=降順）
    ''' </summary>
    Private Function MakeOrderBy(ByVal PI_CdCol As String, ByVal PI_KmCol As String) As String
        Dim strCol As String = If(cboSortKey.SelectedIndex = enmSort.Km, PI_KmCol, PI_CdCol)
        Return " ORDER BY " & strCol & If(cboSortType.SelectedIndex = enmSortType.Desc, " DESC", " ASC")
    End Function

    ''' <summary>
    ''' 先頭の SELECT（上位件数指定つき）
    ''' </summary>
    Private Function MakeSelectTop() As String
        If FK02.gstrFK02_Top = 0 Then
            Return "SELECT "
        End If
        Return "SELECT TOP " & CStr(FK02.gstrFK02_Top) & " "
    End Function

    ''' <summary>
    ''' SQL を実行して m_ds に読み込む。読み込み失敗はメッセージを表示する。
    ''' </summary>
    Private Sub RunSearchSql(ByVal PI_Sql As String, ByVal PI_MstNm As String)
        Dim strMSG As String = ""
        Try
            Dim typComErr As Com01Def.Com01Err = gcnnMain.ExecuteAdapter(PI_Sql, m_ds, "")
            If typComErr <> Com01Def.Com01Err.Ok And typComErr <> Com01Def.Com01Err.Inv Then
                strMSG = PI_MstNm & "の読み込みに失敗しました。"
            End If
        Catch ex As Exception
            Dim st As StackFrame = (New StackTrace).GetFrame(0)
            strMSG = ex.Message & vbCrLf & vbCrLf _
                    & st.GetMethod.ReflectedType.ToString & vbCrLf _
                    & st.GetMethod.Name
        Finally
            If strMSG <> "" Then
                MessageBox.Show(strMSG, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' 商品検索実行（商品・商品複数選択）
    ''' </summary>
    ''' <param name="PI_Bassui">検索文字列（抽出条件）</param>
    ''' <remarks>
    ''' Besides the words: the office (products of the office or of none), the customer or supplier
    ''' of txtBassui1_Cd (its own products and the general ones), the three product groups, the
    ''' kind of product (general, component or set item by the M59 flag) and the overhead flags.
    ''' </remarks>
    Private Sub SearchHin(ByRef PI_Bassui() As String)

        Dim strWHERE As String = ""

        ' 事業所コード
        If cboJigyou.SelectedItem IsNot Nothing AndAlso cboJigyou.SelectedItem.Tag IsNot Nothing AndAlso cboJigyou.SelectedItem.Tag.ToString <> "" Then
            strWHERE &= " AND (HN.JIGYOU_CD = '" & Replace(cboJigyou.SelectedItem.Tag.ToString, "'", "''") & "' OR HN.JIGYOU_CD = '')"
        End If

        ' 得意先・仕入先の商品
        If txtBassui1_Cd.Visible AndAlso txtBassui1_Cd.Text.Trim <> "" Then
            Dim strCol As String = If(txtBassui1_Cd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Sirsk, "HN.SIRSK_CD", "HN.TOKSK_CD")
            strWHERE &= " AND (" & strCol & " = '" & Replace(txtBassui1_Cd.Text.Trim, "'", "''") & "' OR " & strCol & " = '')"
        End If

        ' 商品分類
        If txtHinBnrCd1.Text.Trim <> "" Then
            strWHERE &= " AND HN.HIN_BNR_CD1 = '" & Replace(txtHinBnrCd1.Text.Trim, "'", "''") & "'"
        End If
        If txtHinBnrCd2.Text.Trim <> "" Then
            strWHERE &= " AND HN.HIN_BNR_CD2 = '" & Replace(txtHinBnrCd2.Text.Trim, "'", "''") & "'"
        End If
        If txtHinBnrCd3.Text.Trim <> "" Then
            strWHERE &= " AND HN.HIN_BNR_CD3 = '" & Replace(txtHinBnrCd3.Text.Trim, "'", "''") & "'"
        End If

        ' 対象（一般品・構成品・セット品）
        If pnlHinTaisyo.Visible Then
            If radHinTaisyoIppan.Checked Then
                strWHERE &= " AND ISNULL(KO.KOUSEIHIN_FL, " & CInt(FKDef.genmKouseiHinFl.Ippan) & ") = " & CInt(FKDef.genmKouseiHinFl.Ippan)
            ElseIf radHinTaisyoKousei.Checked Then
                strWHERE &= " AND KO.KOUSEIHIN_FL = " & CInt(FKDef.genmKouseiHinFl.KouseiHin)
            ElseIf radHinTaisyoSet.Checked Then
                strWHERE &= " AND KO.KOUSEIHIN_FL = " & CInt(FKDef.genmKouseiHinFl.SetHin)
            End If
        End If

        ' 諸経費（Off=通常品 SYOKEIHI_FL=0、On=諸経費 SYOKEIHI_FL=1、両方=条件なし）
        If chkSyokeihiOff.Checked Xor chkSyokeihiOn.Checked Then
            strWHERE &= " AND HN.SYOKEIHI_FL = " & If(chkSyokeihiOn.Checked, "1", "0")
        End If

        strWHERE &= MakeWhereAimai(PI_Bassui, "HN.HIN_CD", "HN.HIN_KM", "HN.HIN_NM", "HN.HIN_NM2")
        strWHERE &= MakeWhereKana("HN.HIN_KM")

        RunSearchSql(MakeSelectTop() & FK02.gstrFK02_Sql & strWHERE & MakeOrderBy("HN.HIN_CD", "HN.HIN_KM"), "商品マスタ")

    End Sub

    ''' <summary>
    ''' 送付元検索実行
    ''' </summary>
    Private Sub SearchSoufu(ByRef PI_Bassui() As String)
        Dim strWHERE As String = ""
        strWHERE &= MakeWhereAimai(PI_Bassui, "SF.SOUFU_CD", "SF.SOUFU_KM", "SF.SOUFU_NM1", "SF.SOUFU_NM2")
        strWHERE &= MakeWhereKana("SF.SOUFU_KM")
        RunSearchSql(MakeSelectTop() & FK02.gstrFK02_Sql & strWHERE & MakeOrderBy("SF.SOUFU_CD", "SF.SOUFU_KM"), "送付元マスタ")
    End Sub

    ''' <summary>
    ''' 摘要検索実行（摘要にカナはないため、カナ指定も名称で探す）
    ''' </summary>
    Private Sub SearchTekiyou(ByRef PI_Bassui() As String)
        Dim strWHERE As String = ""
        strWHERE &= MakeWhereAimai(PI_Bassui, "TY.TEKI_CD", "TY.TEKI_NM1", "TY.TEKI_NM1", "TY.TEKI_NM2")
        strWHERE &= MakeWhereKana("TY.TEKI_NM1")
        RunSearchSql(MakeSelectTop() & FK02.gstrFK02_Sql & strWHERE & MakeOrderBy("TY.TEKI_CD", "TY.TEKI_NM1"), "摘要マスタ")
    End Sub

    ''' <summary>
    ''' 口座検索実行（カナは口座名義カナ）
    ''' </summary>
    Private Sub SearchKoza(ByRef PI_Bassui() As String)
        Dim strWHERE As String = ""
        strWHERE &= MakeWhereAimai(PI_Bassui, "KO.KOZA_CD", "KO.KANAMEIGI", "KO.KOZA_NM", "KO.KANAMEIGI")
        strWHERE &= MakeWhereKana("KO.KANAMEIGI")
        RunSearchSql(MakeSelectTop() & FK02.gstrFK02_Sql & strWHERE & MakeOrderBy("KO.KOZA_CD", "KO.KANAMEIGI"), "口座マスタ")
    End Sub
#End Region

#Region "イベントプロシージャ"
    ''' <summary>
    ''' 条件クリア：検索文字列・電話番号・商品分類・頭文字を消す（事業所と得意先/仕入先は残す）
    ''' </summary>
    Private Sub btnClear_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnClear.Click
        txtAimai.Text = ""
        txtTel.Text = ""
        txtHinBnrCd1.Text = ""
        txtHinBnrCd2.Text = ""
        txtHinBnrCd3.Text = ""
        lblHinBnrNm1.Text = ""
        lblHinBnrNm2.Text = ""
        lblHinBnrNm3.Text = ""
        m_kensakuKana = New String() {}
        Me.ActiveControl = txtAimai
    End Sub

    ''' <summary>
    ''' 検索対象の切替：対象を覚え、入力モードを合わせる（コード=英数、カナ=半角カナ、名称=ひらがな）
    ''' </summary>
    Private Sub radBassui_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles radBassuiCd.CheckedChanged, radBassuiKm.CheckedChanged, radBassuiNm.CheckedChanged

        ' Each switch raises the event twice (off, then on); only the checked button acts.
        If Not CType(sender, RadioButton).Checked Then Exit Sub

        m_Aimai = SelectedAimai()
        Select Case m_Aimai
            Case enmAimai.Cd
                txtAimai.ImeMode = ImeMode.Disable
            Case enmAimai.Km
                txtAimai.ImeMode = ImeMode.KatakanaHalf
            Case Else
                txtAimai.ImeMode = ImeMode.Hiragana
        End Select
    End Sub

    ''' <summary>
    ''' 一覧のダブルクリック：その行を選ぶ（Enter と同じ）
    ''' </summary>
    Private Sub spdMain_CellDoubleClick(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.CellClickEventArgs) Handles spdMain.CellDoubleClick
        ' A double click on a header or on empty space below the rows picks nothing.
        If e.ColumnHeader OrElse e.RowHeader OrElse e.Row < 0 OrElse e.Row >= spdMain.ActiveSheet.RowCount Then
            Exit Sub
        End If
        spdMain.ActiveSheet.SetActiveCell(e.Row, Math.Max(e.Column, 0))
        Call btnOk_Click(Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' 一覧に入ったとき：行がある場合は選択行を示す（OK の対象）
    ''' </summary>
    Private Sub spdMain_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles spdMain.Enter
        With spdMain.ActiveSheet
            If .RowCount = 0 Then
                btnOk.Enabled = False
                Exit Sub
            End If
            If .ActiveRowIndex < 0 OrElse .ActiveRowIndex >= .RowCount Then
                .SetActiveCell(0, 0)
            End If
            .ClearSelection()
            .AddSelection(.ActiveRowIndex, 0, 1, .ColumnCount)
            btnOk.Enabled = True
        End With
    End Sub

    ''' <summary>
    ''' 一覧から出たとき：行の選択表示を消す（選択行そのものは残す）
    ''' </summary>
    Private Sub spdMain_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles spdMain.Leave
        spdMain.ActiveSheet.ClearSelection()
    End Sub
#End Region

End Class
