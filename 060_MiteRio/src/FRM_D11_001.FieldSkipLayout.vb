Imports GrapeCity.Win.Editors

Imports FarPoint.Win
Imports FarPoint.Win.Spread

Partial Public Class FRM_D11_001

    Inherits FRM_COM01_001

    '*************************************************************************************
    '　機　能：項目のスキッピング・表示制御　（ヘッダー部）
    '　返り値：0=正常終了、0以外=異常終了
    '　機　能：
    '　備　考：
    '*************************************************************************************
    Private Function SkipSetting_By_C11_KOUMOKU(ByRef PO_ErrMsg As String) As Integer

        Const FNCNAME As String = "SkipSetting_By_C11_KOUMOKU"
        Dim tklErr As Com01Def.Com01Err          'トランザクションレベルエラー

        Dim strSQL As String                      'ＳＱＬ文字列
        Dim dsSkip As DataSet = Nothing           'DataSet
        Const strBnr_Cd As String = "5"           '分類コード（出荷時）
        Dim rowCnt As Integer                     'Loopカウンタ

        ' Stays -255 unless a Return runs, so both the read failure and a caught exception report
        ' failure to the caller, with the reason in PO_ErrMsg.
        SkipSetting_By_C11_KOUMOKU = -255

        Try

            PO_ErrMsg = ""

            '初期値
            strSQL = ""
            strSQL += "SELECT"
            strSQL += " A.* "
            strSQL += "FROM"
            strSQL += " C11_KOUMOKU AS A "
            strSQL += "WHERE"
            strSQL += " A.DEN_BNR_CD = '" & strBnr_Cd & "' AND"
            strSQL += " A.CHECK_FL = 1 AND"
            strSQL += " A.SIYO_KBN = 1 AND"
            ' Single quotes in the company code are doubled so the value stays inside the SQL
            ' literal.
            strSQL += " A.KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' "

            dsSkip = New DataSet
            ' Loads every skip row for slip class 5 that is both checked and in use for the
            ' current company.
            tklErr = gcnnMain.ExecuteAdapter(strSQL, dsSkip, "")
            If tklErr <> Com01Def.Com01Err.Ok Then
                ' Inv means the table has no matching rows: every field keeps its tab stop and
                ' this counts as success.
                If tklErr = Com01Def.Com01Err.Inv Then
                    ' 対象データがない場合
                    Return 0
                Else
                    PO_ErrMsg = "項目スキップテーブルの読み込みに失敗しました。"
                    Exit Try
                End If
            End If

            For rowCnt = 0 To dsSkip.Tables(0).Rows.Count - 1

                'ヘッダー部のコントロールを制御(停止・非表示)
                Select Case Trim(dsSkip.Tables(0).Rows(rowCnt).Item("KOUMOKU"))
                    Case "JYU_NO"               '注文番号
                        txtJyuNo.TabStop = False
                    Case "KEIJO_FL"             '計上済
                        chkKeijoFl.TabStop = False
                    Case "DEN_YMD"              '入力日付
                        txtDenYmd.TabStop = False
                    Case "SIME_YMD"             '締日付
                        txtSimeYmd.TabStop = False
                    Case "KAISYU_YMD"           '回収日付
                        txtKaisyuYmd.TabStop = False
                    Case "SIYO_NITTEI"          '使用日程
                        txtSiyoNittei.TabStop = False
                    Case "START_YMD"            '期間開始日
                        txtStartYmd.TabStop = False
                    Case "KIKAN_END_YMD"        '期間終了日
                        txtKikanEndYmd.TabStop = False
                    Case "HAIT_YMD"             '拡張項目(配)日付
                        txtHaitYmd.TabStop = False
                    Case "HAIT_TIME"            '拡張項目(配)時間
                        txtHaitTime.TabStop = False
                    Case "HAIT_KBN"             '拡張項目(配)区分
                        cboHaitKbn.TabStop = False
                    Case "HAIT_JOKEN"           '拡張項目(配)条件
                        txtHaitJoken.TabStop = False
                    Case "END_YMD"              '拡張項目(変)日付
                        txtEndYmd.TabStop = False
                    Case "HENK_TIME"            '拡張項目(変)時間
                        txtHenkTime.TabStop = False
                    Case "HENK_KBN"             '拡張項目(変)区分
                        cboHenkKbn.TabStop = False
                    Case "HENK_JOKEN"           '拡張項目(変)条件
                        txtHenkJoken.TabStop = False
                    Case "KIKAN"                '期間
                        txtKikan.TabStop = False
                    Case "TAN_CD"               '担当コード
                        txtTanCd.TabStop = False
                    Case "GOTANTOU"             '御担当
                        cboGotantou.TabStop = False
                    Case "NOUNYU_CD"            '納入先CD
                        txtNounyuCd.TabStop = False
                    Case "NOUNYU_NM1"           '納入先名1
                        txtNounyuNm1.TabStop = False
                    Case "NOUNYU_NM2"           '納入先名2
                        txtNounyuNm2.TabStop = False
                    Case "POST_NO"              '郵便番号
                        txtPostNo.TabStop = False
                    Case "ADR1"                 '住所1
                        txtAdr1.TabStop = False
                    Case "ADR2"                 '住所2
                        txtAdr2.TabStop = False
                    Case "TELNO"                '電話番号
                        txtTelNo.TabStop = False
                    Case "TIKU_CD"              '地区CD
                        txtTikuCd.TabStop = False
                    Case "TOKSK_TNO"            '得意先注文番号
                        txtTokskTno.TabStop = False
                    Case "KENMEI"               '件名
                        txtKenmei.TabStop = False
                    Case "TEKI_CD"              '摘要CD
                        txtTekiCd.TabStop = False
                    Case "TEKI_NM1"             '摘要名1
                        txtTekiNm1.TabStop = False
                    Case "TEKI_NM2"             '摘要名2
                        txtTekiNm2.TabStop = False
                    Case "GENKAKE_FL"           '現掛区分
                        radGenkakeFl_Kake.TabStop = False
                        radGenkakeFl_Cash.TabStop = False
                        ' Only ever set to True here, so once a company's table lists GENKAKE_FL
                        ' the flag stays set for the life of the form.
                        m_IsSkip_GenkakeFl = True
                    Case "MEMO"                 'MEMO
                        btnMemo.TabStop = False
                    Case "TORIHIKI_HOU"         '取引方法
                        txtTorihikiHou.TabStop = False
                    Case "SIHARAI_CD"           '支払条件コード
                        cboSiharai.TabStop = False
                    Case "MOKUTEKI_CD"          '目的コード
                        cboMokuteki.TabStop = False
                    Case "MEI_JYU_NO"          '明細注文番号
                        ' Grid entries are fixed indexes into m_SpdInfo.Fld and must match its
                        ' field layout. They set IsSkip, not IsDisp, so SpdInitialize still shows
                        ' these columns.
                        m_SpdInfo.Fld(1).IsSkip = True
                    Case "DENKU_CD"         '伝区
                        m_SpdInfo.Fld(3).IsSkip = True
                    Case "HIN_NM1"             '品名
                        m_SpdInfo.Fld(5).IsSkip = True
                    Case "KIKAKU"              '規格
                        m_SpdInfo.Fld(6).IsSkip = True
                    Case "SOUKO_CD"            '倉庫CD
                        m_SpdInfo.Fld(7).IsSkip = True
                    Case "HIN_SYU_CD"          '品種CD
                        m_SpdInfo.Fld(8).IsSkip = True
                    Case "SUR"                 '数量
                        m_SpdInfo.Fld(9).IsSkip = True
                    Case "TANI_NM"             '単位名
                        m_SpdInfo.Fld(10).IsSkip = True
                    Case "GENTANKA"            '原単価
                        m_SpdInfo.Fld(12).IsSkip = True
                    Case "GENKA"               '原価
                        m_SpdInfo.Fld(13).IsSkip = True
                    Case "TANKA"               '単価
                        m_SpdInfo.Fld(14).IsSkip = True
                    Case "KIN"                 '金額
                        m_SpdInfo.Fld(15).IsSkip = True
                    Case "BIKOU"               '備考
                        m_SpdInfo.Fld(16).IsSkip = True
                    Case "BIKOU2"              '備考2
                        m_SpdInfo.Fld(17).IsSkip = True
                    Case "SIRSK_CD"            '仕入先CD
                        m_SpdInfo.Fld(18).IsSkip = True
                    Case "KAZEI_CD"            '課税区分
                        m_SpdInfo.Fld(22).IsSkip = True
                    Case "CHECK_MK"            '確認
                        m_SpdInfo.Fld(23).IsSkip = True
                    Case "MEI_SYUKKA_KENPIN_FL"     '出荷時検品済
                        m_SpdInfo.Fld(24).IsSkip = True
                    Case "IKKATUZEI"            '一括税取扱
                        ' The header tax total sits among the grid entries, but it is a header
                        ' control.
                        txtZeiSum.TabStop = False
                End Select
            Next
            Return 0

        Catch ex As Exception
            Dim st As New StackTrace()
            ' Frame 0 is this method, so the message names this form type and this function.
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            ' Nested Try so a failure while disposing cannot replace the result or the message
            ' already set.
            Try
                If dsSkip IsNot Nothing Then
                    dsSkip.Dispose()
                    dsSkip = Nothing
                End If
            Catch ex As Exception
            End Try
        End Try

    End Function

    '**********************************************************************
    '*  機　能：ヘッダー部パネルの縮小
    '*  返り値：0=正常終了、0以外=異常終了
    '*  機　能：
    '*  備　考：
    '**********************************************************************
    Private Function ShrinkHeaderPanel(ByRef PO_ErrMsg As String) As Integer

        Const FNCNAME As String = "ShrinkHeaderPanel"

        Dim pctlTarget As New Control
        Dim ctlChil As New Control
        Dim blnExistVisibleControl As Boolean = False
        Dim intPanelHeight As Integer = 0

        ShrinkHeaderPanel = -255

        Try

            PO_ErrMsg = ""

            '表示中のコントロールがないパネルを非表示にする
            For Each pctlTarget In Me.pnlHd.Controls

                ' Matches only direct children whose runtime type name is exactly Panel. Derived
                ' panel types and controls nested deeper are not checked.
                If pctlTarget.GetType().Name = "Panel" Then

                    blnExistVisibleControl = False

                    For Each ctlChil In pctlTarget.Controls

                        ' Control.Visible reads False while any parent is hidden, so this must run
                        ' while pnlHd is displayed or every panel will be hidden. A panel with no
                        ' children is also hidden.
                        If ctlChil.Visible Then
                            blnExistVisibleControl = True
                            Exit For
                        End If
                    Next ctlChil

                    If Not blnExistVisibleControl Then
                        pctlTarget.Visible = False
                    Else
                        pctlTarget.Visible = True
                    End If
                End If
            Next pctlTarget

            '最後のパネルの位置を探す
            For Each pctlTarget In Me.pnlHd.Controls

                ' Panels are not moved, so a hidden panel between visible ones leaves its gap.
                ' Only empty panels below the last visible one reduce the height.
                If pctlTarget.GetType().Name = "Panel" And pctlTarget.Visible Then

                    If (pctlTarget.Top + pctlTarget.Height) > intPanelHeight Then
                        ' Example: the lowest visible panel has Top 120 and Height 60, giving 180,
                        ' so grpHd becomes 217. With no visible panel, grpHd becomes 37.
                        intPanelHeight = pctlTarget.Top + pctlTarget.Height
                    End If

                End If

            Next pctlTarget

            'ヘッダーパネルの縮小（最後のパネルの底+37）
            Me.grpHd.Height = intPanelHeight + 37

            Return 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        End Try

    End Function


    '*************************************************************************************
    '　機　能：伝区コンボボックスの表示制御
    '　引　数：PI_GenkakeFl(in)　...　現掛区分
    '　返り値：　なし
    '　機　能：
    '　備　考：
    '*************************************************************************************
    Private Sub ChangeVisible_cboDenkuList(ByVal PI_GenkakeFl As FKDef.genmGenKakeFl)

        Dim i As Integer

        ' Combo item i must stand for m_DenkuUri(i), so both need the same count and order. The
        ' array must be filled before this runs.
        For i = 0 To m_DenkuUri.Length - 1

            Select Case m_DenkuUri(i).GENKAKE_FL

                ' Types with no cash/credit setting stay visible for both cash and credit. All
                ' others show only for the matching setting.
                Case FKDef.genmGenKakeFl.None, PI_GenkakeFl       '現掛区分が指定なしまたは指定区分と一致していれば表示

                    cboEditor_Denku.Items(i).Visible = True

                Case Else          '現掛区分が一致しない場合は、非表示

                    cboEditor_Denku.Items(i).Visible = False

            End Select
        Next i

    End Sub

    '**********************************************************************
    '*  機　能：スプレッドの初期化処理
    '*  返り値：0=正常終了、0以外=異常終了
    '*  機　能：
    '*  備　考：
    '**********************************************************************
    Private Function SpdInitialize(ByRef PO_ErrMsg As String) As Integer

        Const FNCNAME As String = "SpdInitialize"

        Dim i As Integer                            'ループカウンタ

        SpdInitialize = -255

        Try

            PO_ErrMsg = ""

            With spd1
                .TabStripPolicy = TabStripPolicy.Always
                .Dock = DockStyle.Fill
                SetFocusIndicator(spd1)
                ChangeInputmap(spd1)
                .SelectionBlockOptions = SelectionBlockOptions.None
            End With

            With spd1_Main
                .ReferenceStyle = Spread.Model.ReferenceStyle.R1C1                  'セル参照形式（R1C1形式[R3C4]）
                .SelectionPolicy = Spread.Model.SelectionPolicy.Single              '選択ポリシー（単一選択）
                .SelectionUnit = Spread.Model.SelectionUnit.Cell                    '選択単位（セル移動）
                .OperationMode = OperationMode.Normal                               '処理モード
                .Rows.Default.Height = 20                                           '行の高さ
                .Rows(-1).Resizable = False                                         '行の高さ変更禁止
                .ColumnHeader.Rows(-1).Resizable = False                            '列見出し行の高さ変更禁止

                '表示列数設定
                .ColumnCount = m_SpdInfo.ColCnt_All

                '非表示列には非表示属性付加
                .Columns(m_SpdInfo.ColCnt_Dsp, m_SpdInfo.ColCnt_All - 1).Visible = False
            End With

            'SPREADの列非表示処理
            Dim bytColVisible(m_SpdInfo.ColCnt_Dsp - 1) As Boolean
            For i = 0 To bytColVisible.Length - 1
                bytColVisible(i) = False
            Next i

            ' Fields 0 to 26 are scanned, so m_SpdInfo.Fld must hold at least 27 entries.
            For i = 0 To 26
                With m_SpdInfo.Fld(i)
                    If .IsDisp = True Then
                        Dim j As Integer
                        ' Marks every column the field spans. Example: Retu 4 with ColSpan 2 marks
                        ' columns 4 and 5. A span past ColCnt_Dsp - 1 throws, so the function
                        ' returns -255.
                        For j = .Retu To (.Retu + .ColSpan - 1)
                            bytColVisible(j) = True
                        Next j
                    End If
                End With
            Next i

            ' Columns are only hidden here, never made visible. A display column that no displayed
            ' field covers stays hidden.
            For i = 0 To bytColVisible.Length - 1
                If bytColVisible(i) = False Then
                    '列を非表示にする
                    spd1_Main.Columns(i).Visible = False
                End If
            Next i

            Return 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        End Try

    End Function

End Class
