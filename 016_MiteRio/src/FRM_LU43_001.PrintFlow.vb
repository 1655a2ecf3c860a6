' Gathers report conditions from the form, fetches the matching data into a fresh DataSet and
' passes it to printing, reporting the outcome as a return code plus a message. PrintCommon runs
' its steps in a fixed order: template check, progress window, input check, copying conditions
' into m_Joken, operation log, data fetch, empty-result check, print, then closing the progress
' window. m_Joken, m_ds and m_frmSyori are form-level state shared across these steps.
Partial Public Class FRM_LU43_001
    Inherits FRM_COM01_001

#Region "共通変数"

#End Region

    ''' <summary>
    '''共通帳票印刷処理
    ''' </summary>
    ''' <returns>0:正常　0以外:異常</returns>
    Protected Overloads Function PrintCommon(ByVal PI_ForExcel As Boolean, ByRef PO_ErrMsg As String) As Integer

        ' Stays -255 on every early exit and on exceptions; only a run that reaches the end of the
        ' Try sets it to 0.
        Dim RtnVal As Integer = -255                        'メソッドの戻り値

        Try
            'エラーメッセージ初期化
            PO_ErrMsg = ""
            'コントロールを使用不可にする
            Me.Enabled = False
            Cursor = Cursors.WaitCursor

            'エクセルのテンプレートの存在チェック
            If Com05_CheckFileExist(FK01.gstrXlsDirNm & "\" & m_ExcelTemplateNm, False) <> 0 Then
                ' The message carries the full expected path so the user can see where the
                ' template was looked for.
                PO_ErrMsg = "デザインファイルがありません" & vbCrLf & "(" & FK01.gstrXlsDirNm & "\" & m_ExcelTemplateNm & ")"
                Return RtnVal
            End If

            ''処理中画面を生成（フォームを表示モードで起動）
            m_frmSyori = New FRM_COM09_001(Me, True, {"データ取得中", "データ出力中"})

            ''処理中画面に初期値を設定
            m_frmSyori.SetBarValue(1I, 0, 0)

            'エラーチェック
            If FncErrCheck() < 0 Then
                ' PO_ErrMsg is still empty here because FncErrCheck does not receive it, so the
                ' caller gets -255 with no text.
                Return RtnVal
            End If

            Dim tyohyoNm As String = ""
            ' The first checked radio button wins. If none is checked, tyohyoNm stays empty and
            ' m_Joken.Tyohyo keeps its earlier value. Only the three product-classification
            ' variants set HinBnrSelect, always to HinBnr1; the others leave it as it was.
            If radSeq.Checked Then
                tyohyoNm = radSeq.Text
                m_Joken.Tyohyo = TyohyoKind.Seqsk
            ElseIf radTok.Checked Then
                tyohyoNm = radTok.Text
                m_Joken.Tyohyo = TyohyoKind.Toksk
            ElseIf radHinBnr.Checked Then
                tyohyoNm = radHinBnr.Text
                m_Joken.Tyohyo = TyohyoKind.HinBnr
                m_Joken.HinBnrSelect = HinBnr.HinBnr1
            ElseIf radHin.Checked Then
                tyohyoNm = radHin.Text
                m_Joken.Tyohyo = TyohyoKind.Hin
            ElseIf radTan.Checked Then
                tyohyoNm = radTan.Text
                m_Joken.Tyohyo = TyohyoKind.Tanto
            ElseIf radHinBnr_Hin.Checked Then
                tyohyoNm = radHinBnr_Hin.Text
                m_Joken.Tyohyo = TyohyoKind.HinBnrHin
                m_Joken.HinBnrSelect = HinBnr.HinBnr1
            ElseIf radTan_Seq.Checked Then
                tyohyoNm = radTan_Seq.Text
                m_Joken.Tyohyo = TyohyoKind.TanSeq
            ElseIf radTan_Tok.Checked Then
                tyohyoNm = radTan_Tok.Text
                m_Joken.Tyohyo = TyohyoKind.TanToksk
            ElseIf radTan_HinBnr.Checked Then
                tyohyoNm = radTan_HinBnr.Text
                m_Joken.Tyohyo = TyohyoKind.TanHinBnr
                m_Joken.HinBnrSelect = HinBnr.HinBnr1
            ElseIf radTan_Hin.Checked Then
                tyohyoNm = radTan_Hin.Text
                m_Joken.Tyohyo = TyohyoKind.TanHin
            ElseIf radTokHin.Checked Then
                tyohyoNm = radTokHin.Text
                m_Joken.Tyohyo = TyohyoKind.TokHin
            End If

            ' If no office is selected, SelectedItem is Nothing and the resulting exception ends
            ' up in the Catch with -255.
            m_Joken.JigyouCd = CStr(cboJigyou.SelectedItem.Tag)
            m_Joken.chkRental = chkRental.Checked
            m_Joken.chkSaleOther = chkSaleOther.Checked
            m_Joken.Jogai_0 = chkAllZero.Checked
            m_Joken.KaiSheet = chkKaiSheet.Checked
            ' Codes and their names are trimmed, while the period texts below are copied exactly
            ' as typed.
            m_Joken.TitleCdFr = Trim(txtTitleCdFr.Text)
            m_Joken.TitleNmFr = Trim(lblTitleRmFr.Text)
            m_Joken.TitleCdTo = Trim(txtTitleCdTo.Text)
            m_Joken.TitleNmTo = Trim(lblTitleRmTo.Text)
            m_Joken.TitleCdFr2 = Trim(txtTitleCdFr2.Text)
            m_Joken.TitleNmFr2 = Trim(lblTitleRmFr2.Text)
            m_Joken.TitleCdTo2 = Trim(txtTitleCdTo2.Text)
            m_Joken.TitleNmTo2 = Trim(lblTitleRmTo2.Text)
            m_Joken.KikanFr = txtKikanFr.Text
            m_Joken.KikanTo = txtKikanTo.Text
            m_Joken.KikanFr2 = txtKikanFr2.Text
            m_Joken.KikanTo2 = txtKikanTo2.Text
            m_Joken.chkKikanSiyo = chkKikanSiyo.Checked

            ' The log records only the report name, the first period and the office text, not the
            ' second period or the other options.
            FK01_WriteOpeLog("印刷", tyohyoNm _
                             & ", 期間1: " & txtKikanFr.Text & " ～ " & txtKikanTo.Text _
                             & ", 事業所：" & cboJigyou.Text
                             )

            'データ抽出処理
            'データセットの破棄
            If m_ds IsNot Nothing Then
                ' Disposing the previous DataSet makes each run start from an empty set, so tables
                ' from an earlier report never remain.
                m_ds.Dispose()
                m_ds = Nothing
            End If

            'データセットのインスタンス化
            m_ds = New DataSet

            If GetData(m_ds, PO_ErrMsg) < 0 Then
                Return RtnVal
            End If

            '抽出データが存在しない場合、処理終了
            If m_ds.Tables(0).Rows.Count = 0 Then
                ' Only the first table is checked. The warning is shown here, and PO_ErrMsg stays
                ' empty, so the caller sees -255 without a message.
                MessageBox.Show("該当するデータはありませんでした。", "売上実績表", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Return RtnVal
            End If

            'データセットの印刷
            If PrintData(PI_ForExcel) < 0 Then
                Return RtnVal
            End If

            '先頭画面をアクティブにする
            FK01_FncToTopGamen(Me.Handle, PO_ErrMsg)

            '処理中画面を閉じる
            m_frmSyori.Close()
            m_frmSyori = Nothing

            ' Success is set only after printing and closing the progress window.
            RtnVal = 0

        Catch ex As Exception
            ' Frame 0 of a StackTrace built here is PrintCommon itself, so the message ends with
            ' this class name and method name after the exception text.
            Dim m As New System.Diagnostics.StackTrace
            Dim f As System.Diagnostics.StackFrame = m.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & f.GetMethod().ReflectedType.ToString & vbCrLf & f.GetMethod().Name

            Return RtnVal

        End Try

        Return RtnVal

    End Function

End Class
