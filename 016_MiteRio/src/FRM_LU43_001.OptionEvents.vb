' Partial form class for the sales report condition screen. It reacts to report-type radio buttons
' by reconfiguring two From/To code-range pairs, their lookup master and their captions, along
' with the page-break and zero-exclusion checkboxes. It also toggles a second period range and, on
' validation, keeps each To value from sorting below its From value. When the first period's From
' date is validated, a sales period derived from it is written into the second period. WriteIni
' saves the flags held in MDL_LU43_Main.m_Joken, plus the preview checkbox, to the program's INI
' file under the form's name. VBReport errors are passed to Com02 for handling.
Partial Public Class FRM_LU43_001
    Inherits MiteRio.FRM_COM01_001

    ''' <summary>
    ''' 画面制御文字列
    ''' （Ｆ５更新後に表示している画面の状態を制御する値が入る）
    ''' </summary>
    ''' <remarks></remarks>
    Private Enum MyMode
        InitErr = 0             'イニシャライズ失敗
        Init = 1                '初期状態
        Hyoji = 2               '処理した状態
    End Enum

    ''' <summary>
    ''' Wired to CheckedChanged on eleven radio buttons, so one switch raises it twice: once for the
    ''' button being cleared and once for the newly checked one. Because it tests the Checked flags
    ''' rather than sender, both calls take the same branch and give the same result. Every branch
    ''' clears both code ranges and their name labels, so switching report type discards any codes
    ''' already typed. If no button is checked, nothing changes.
    ''' </summary>
    Private Sub radTyohyo_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles radSeq.CheckedChanged, radTok.CheckedChanged, radTan_Hin.CheckedChanged, radTan_HinBnr.CheckedChanged, radTan.CheckedChanged, radTan_Tok.CheckedChanged, radTan_Seq.CheckedChanged, radHinBnr_Hin.CheckedChanged, radHin.CheckedChanged, radHinBnr.CheckedChanged, radTokHin.CheckedChanged

        ' Single-level reports (radSeq, radTok, radHinBnr, radHin, radTan) enable only the first
        ' range and chkAllZero, and they disable the second range and the page-break option.
        If radSeq.Checked = True Then
            lblTitle.Text = "請求先"
            txtTitleCdFr.Text = ""
            lblTitleRmFr.Text = ""
            txtTitleCdFr.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Seqsk
            txtTitleCdFr.Enabled = True

            txtTitleCdTo.Text = ""
            lblTitleRmTo.Text = ""
            txtTitleCdTo.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Seqsk
            txtTitleCdTo.Enabled = True

            '固定Disabled
            lblTitle2.Text = ""
            ' The second range is cleared and disabled. Its master is still assigned, and here it
            ' is Toksk rather than Seqsk, so it differs from the first range in this branch.
            txtTitleCdFr2.Text = ""
            lblTitleRmFr2.Text = ""
            txtTitleCdFr2.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Toksk
            txtTitleCdFr2.Enabled = False

            txtTitleCdTo2.Text = ""
            lblTitleRmTo2.Text = ""
            txtTitleCdTo2.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Toksk
            txtTitleCdTo2.Enabled = False

            chkAllZero.Enabled = True

            ' The page-break caption is reset to the generic text, because single-level branches
            ' offer no grouping to break on.
            chkKaiSheet.Text = "改ページ"
            chkKaiSheet.Enabled = False


        ElseIf radTok.Checked = True Then

            lblTitle.Text = "得意先"
            txtTitleCdFr.Text = ""
            lblTitleRmFr.Text = ""
            txtTitleCdFr.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Toksk
            txtTitleCdFr.Enabled = True

            txtTitleCdTo.Text = ""
            lblTitleRmTo.Text = ""
            txtTitleCdTo.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Toksk
            txtTitleCdTo.Enabled = True

            '固定Disabled
            lblTitle2.Text = ""
            txtTitleCdFr2.Text = ""
            lblTitleRmFr2.Text = ""
            txtTitleCdFr2.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Toksk
            txtTitleCdFr2.Enabled = False

            txtTitleCdTo2.Text = ""
            lblTitleRmTo2.Text = ""
            txtTitleCdTo2.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Toksk
            txtTitleCdTo2.Enabled = False

            chkAllZero.Enabled = True

            chkKaiSheet.Text = "改ページ"
            chkKaiSheet.Enabled = False

        ElseIf radHinBnr.Checked = True Then

            ' The checkbox settings come before the field settings in this branch, but each
            ' property is set independently, so the order has no effect.
            chkAllZero.Enabled = True

            chkKaiSheet.Text = "改ページ"
            chkKaiSheet.Enabled = False


            ' The caption comes from FK01.gstrHIN_BNR1 rather than a literal, so it follows
            ' whatever name that value holds.
            lblTitle.Text = FK01.gstrHIN_BNR1
            txtTitleCdFr.Text = ""
            lblTitleRmFr.Text = ""
            txtTitleCdFr.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.HinBnr1
            txtTitleCdFr.Enabled = True

            txtTitleCdTo.Text = ""
            lblTitleRmTo.Text = ""
            txtTitleCdTo.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.HinBnr1
            txtTitleCdTo.Enabled = True

            '固定Disabled
            lblTitle2.Text = ""
            txtTitleCdFr2.Text = ""
            lblTitleRmFr2.Text = ""
            txtTitleCdFr2.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.HinBnr1
            txtTitleCdFr2.Enabled = False

            txtTitleCdTo2.Text = ""
            lblTitleRmTo2.Text = ""
            txtTitleCdTo2.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.HinBnr1
            txtTitleCdTo2.Enabled = False

        ElseIf radHin.Checked = True Then
            ' The product listing follows the same single-level pattern, with Hin as the master
            ' for both ranges.
            chkAllZero.Enabled = True

            lblTitle.Text = "商品"
            txtTitleCdFr.Text = ""
            lblTitleRmFr.Text = ""
            txtTitleCdFr.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Hin
            txtTitleCdFr.Enabled = True

            txtTitleCdTo.Text = ""
            lblTitleRmTo.Text = ""
            txtTitleCdTo.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Hin
            txtTitleCdTo.Enabled = True

            '固定Disabled
            lblTitle2.Text = ""
            txtTitleCdFr2.Text = ""
            lblTitleRmFr2.Text = ""
            txtTitleCdFr2.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Hin
            txtTitleCdFr2.Enabled = False

            txtTitleCdTo2.Text = ""
            lblTitleRmTo2.Text = ""
            txtTitleCdTo2.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Hin
            txtTitleCdTo2.Enabled = False

            chkKaiSheet.Text = "改ページ"
            chkKaiSheet.Enabled = False


        ElseIf radTan.Checked = True Then
            ' The person-in-charge listing follows the same single-level pattern, with Tanto as
            ' the master for both ranges.
            chkAllZero.Enabled = True

            lblTitle.Text = "担当者"
            txtTitleCdFr.Text = ""
            lblTitleRmFr.Text = ""
            txtTitleCdFr.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Tanto
            txtTitleCdFr.Enabled = True

            txtTitleCdTo.Text = ""
            lblTitleRmTo.Text = ""
            txtTitleCdTo.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Tanto
            txtTitleCdTo.Enabled = True

            '固定Disabled
            lblTitle2.Text = ""
            txtTitleCdFr2.Text = ""
            lblTitleRmFr2.Text = ""
            txtTitleCdFr2.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Tanto
            txtTitleCdFr2.Enabled = False

            txtTitleCdTo2.Text = ""
            lblTitleRmTo2.Text = ""
            txtTitleCdTo2.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Tanto
            txtTitleCdTo2.Enabled = False


            chkKaiSheet.Text = "改ページ"
            chkKaiSheet.Enabled = False

        ElseIf radHinBnr_Hin.Checked = True Then
            ' Two-level reports build the page-break caption from the first grouping's name. If
            ' gstrHIN_BNR1 held "X", the caption would read "X別で改ページ".
            chkKaiSheet.Text = FK01.gstrHIN_BNR1 + "別で改ページ"
            chkKaiSheet.Enabled = True

            ' In every two-level branch chkAllZero is disabled but not unchecked, so its previous
            ' Checked value stays in place.
            chkAllZero.Enabled = False

            lblTitle.Text = FK01.gstrHIN_BNR1
            txtTitleCdFr.Text = ""
            lblTitleRmFr.Text = ""
            txtTitleCdFr.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.HinBnr1
            txtTitleCdFr.Enabled = True

            txtTitleCdTo.Text = ""
            lblTitleRmTo.Text = ""
            txtTitleCdTo.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.HinBnr1
            txtTitleCdTo.Enabled = True

            lblTitle2.Text = "商品"
            txtTitleCdFr2.Text = ""
            lblTitleRmFr2.Text = ""
            txtTitleCdFr2.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Hin
            txtTitleCdFr2.Enabled = True

            txtTitleCdTo2.Text = ""
            lblTitleRmTo2.Text = ""
            txtTitleCdTo2.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Hin
            txtTitleCdTo2.Enabled = True

        ElseIf radTan_Seq.Checked = True Then
            ' The three Tanto-first branches below are identical except for the second range. Its
            ' label and master are Seqsk here, Toksk and HinBnr1 in the next two, and Hin in the
            ' fourth.
            chkKaiSheet.Text = "担当者別で改ページ"
            chkKaiSheet.Enabled = True

            chkAllZero.Enabled = False

            lblTitle.Text = "担当者"
            txtTitleCdFr.Text = ""
            lblTitleRmFr.Text = ""
            txtTitleCdFr.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Tanto
            txtTitleCdFr.Enabled = True

            txtTitleCdTo.Text = ""
            lblTitleRmTo.Text = ""
            txtTitleCdTo.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Tanto
            txtTitleCdTo.Enabled = True

            lblTitle2.Text = "請求先"
            txtTitleCdFr2.Text = ""
            lblTitleRmFr2.Text = ""
            txtTitleCdFr2.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Seqsk
            txtTitleCdFr2.Enabled = True

            txtTitleCdTo2.Text = ""
            lblTitleRmTo2.Text = ""
            txtTitleCdTo2.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Seqsk
            txtTitleCdTo2.Enabled = True

        ElseIf radTan_Tok.Checked = True Then
            chkKaiSheet.Text = "担当者別で改ページ"
            chkKaiSheet.Enabled = True

            chkAllZero.Enabled = False

            lblTitle.Text = "担当者"
            txtTitleCdFr.Text = ""
            lblTitleRmFr.Text = ""
            txtTitleCdFr.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Tanto
            txtTitleCdFr.Enabled = True

            txtTitleCdTo.Text = ""
            lblTitleRmTo.Text = ""
            txtTitleCdTo.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Tanto
            txtTitleCdTo.Enabled = True

            lblTitle2.Text = "得意先"
            txtTitleCdFr2.Text = ""
            lblTitleRmFr2.Text = ""
            txtTitleCdFr2.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Toksk
            txtTitleCdFr2.Enabled = True

            txtTitleCdTo2.Text = ""
            lblTitleRmTo2.Text = ""
            txtTitleCdTo2.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Toksk
            txtTitleCdTo2.Enabled = True

        ElseIf radTan_HinBnr.Checked = True Then
            chkKaiSheet.Text = "担当者別で改ページ"
            chkKaiSheet.Enabled = True

            chkAllZero.Enabled = False

            lblTitle.Text = "担当者"
            txtTitleCdFr.Text = ""
            lblTitleRmFr.Text = ""
            txtTitleCdFr.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Tanto
            txtTitleCdFr.Enabled = True

            txtTitleCdTo.Text = ""
            lblTitleRmTo.Text = ""
            txtTitleCdTo.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Tanto
            txtTitleCdTo.Enabled = True

            lblTitle2.Text = FK01.gstrHIN_BNR1
            txtTitleCdFr2.Text = ""
            lblTitleRmFr2.Text = ""
            txtTitleCdFr2.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.HinBnr1
            txtTitleCdFr2.Enabled = True

            txtTitleCdTo2.Text = ""
            lblTitleRmTo2.Text = ""
            txtTitleCdTo2.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.HinBnr1
            txtTitleCdTo2.Enabled = True

        ElseIf radTan_Hin.Checked = True Then
            chkKaiSheet.Text = "担当者別で改ページ"
            chkKaiSheet.Enabled = True

            chkAllZero.Enabled = False

            lblTitle.Text = "担当者"
            txtTitleCdFr.Text = ""
            lblTitleRmFr.Text = ""
            txtTitleCdFr.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Tanto
            txtTitleCdFr.Enabled = True

            txtTitleCdTo.Text = ""
            lblTitleRmTo.Text = ""
            txtTitleCdTo.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Tanto
            txtTitleCdTo.Enabled = True

            lblTitle2.Text = "商品"
            txtTitleCdFr2.Text = ""
            lblTitleRmFr2.Text = ""
            txtTitleCdFr2.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Hin
            txtTitleCdFr2.Enabled = True

            txtTitleCdTo2.Text = ""
            lblTitleRmTo2.Text = ""
            txtTitleCdTo2.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Hin
            txtTitleCdTo2.Enabled = True

        ElseIf radTokHin.Checked = True Then
            ' Customer-then-product listing: page breaks by customer, with Toksk as the first
            ' master and Hin as the second.
            chkKaiSheet.Text = "得意先別で改ページ"
            chkKaiSheet.Enabled = True

            chkAllZero.Enabled = False

            lblTitle.Text = "得意先"
            txtTitleCdFr.Text = ""
            lblTitleRmFr.Text = ""
            txtTitleCdFr.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Toksk
            txtTitleCdFr.Enabled = True

            txtTitleCdTo.Text = ""
            lblTitleRmTo.Text = ""
            txtTitleCdTo.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Toksk
            txtTitleCdTo.Enabled = True

            lblTitle2.Text = "商品"
            txtTitleCdFr2.Text = ""
            lblTitleRmFr2.Text = ""
            txtTitleCdFr2.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Hin
            txtTitleCdFr2.Enabled = True

            txtTitleCdTo2.Text = ""
            lblTitleRmTo2.Text = ""
            txtTitleCdTo2.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Hin
            txtTitleCdTo2.Enabled = True

        End If


    End Sub

    ''' <summary>
    ''' Disabling the second period only blocks typing; its values stay, and txtKikanFr_Validated
    ''' still writes into these fields while they are disabled.
    ''' </summary>
    Private Sub chkKikanSiyo_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkKikanSiyo.CheckedChanged

        If chkKikanSiyo.Checked = True Then

            txtKikanFr2.Enabled = True
            txtKikanTo2.Enabled = True
        Else
            txtKikanFr2.Enabled = False
            txtKikanTo2.Enabled = False
        End If


    End Sub


    ''' <summary>
    ''' Returns 0 when all six keys are written and -255 if any write throws. Five flags are read
    ''' from MDL_LU43_Main.m_Joken, not from the controls, so m_Joken must already hold the current
    ''' conditions when this runs. Each flag is stored as "1" or "0".
    ''' </summary>
    Private Function WriteIni() As Integer

        Dim WW_ERR_SW As String = ""
        ' The -255 default is what the caller gets whenever an exception skips the assignment of
        ' 0.
        Dim WW_RESULT As Integer = -255

        Try

            If MDL_LU43_Main.m_Joken.chkKikanSiyo = True Then
                Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "chkKikanSiyo", "1")
            Else
                Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "chkKikanSiyo", "0")
            End If

            ' The key names are not always the member names: chkRental is stored as "Rental" and
            ' chkSaleOther as "SaleOther". Any code that reads these settings back must use the
            ' same keys.
            If MDL_LU43_Main.m_Joken.chkRental = True Then
                Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "Rental", "1")
            Else
                Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "Rental", "0")
            End If

            If MDL_LU43_Main.m_Joken.chkSaleOther = True Then
                Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "SaleOther", "1")
            Else
                Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "SaleOther", "0")
            End If

            If MDL_LU43_Main.m_Joken.Jogai_0 = True Then
                Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "Jogai_0", "1")
            Else
                Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "Jogai_0", "0")
            End If

            If MDL_LU43_Main.m_Joken.KaiSheet = True Then
                Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "KaiSheet", "1")
            Else
                Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "KaiSheet", "0")
            End If

            ' Preview is the only value taken straight from a control, so it reflects the checkbox
            ' at save time.
            If chkPreview.Checked = True Then
                Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "chkPreview", "1")
            Else
                Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "chkPreview", "0")
            End If

            ' This line is reached only if no write threw. After a failure partway through, the
            ' keys written before it remain in the file.
            WW_RESULT = 0

        Catch ex As Exception
            ' A StackTrace built inside the catch has the current method at frame 0, so the
            ' message names WriteIni and its class rather than the place the exception came from.
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            WW_ERR_SW = ex.Message & ControlChars.NewLine & ControlChars.NewLine & st.GetMethod().ReflectedType.ToString & ControlChars.NewLine & st.GetMethod().Name
        Finally
            ' The message box appears only when the catch filled WW_ERR_SW, and the caller still
            ' receives -255 after it is closed.
            If WW_ERR_SW <> "" Then
                MessageBox.Show(WW_ERR_SW, "売上実績表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return WW_RESULT

    End Function

#Region "VBReport"

    ''' <summary>
    ''' シートタイプ
    ''' </summary>
    ''' <remarks></remarks>
    Private Enum enmSheet
        ''' <summary>
        ''' The members take implicit values 0 through 5 in declaration order, so inserting a member
        ''' shifts the value of every member after it.
        ''' </summary>
        Normal              '一般(コード付)
        Normal_Hin          '一般(コード付)-商品
        Two_KaiNasi         '二段組（改ページなし）
        Two_KaiNasi_Hin     '二段組（改ページなし）-商品
        Two_KaiAri          '二段組（改ページあり）
        Two_KaiAri_Hin      '二段組（改ページあり）-商品
    End Enum

    ''' <summary>
    ''' ＶＢReportのエラー発生時に発生させる
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub XlsxReport1_Error(ByVal sender As Object, ByVal e As AdvanceSoftware.VBReport.ReportErrorEventArgs) Handles XlsxReport1.Error
        ' The report component and its error arguments are handed to Com02_JudgeVBReportError,
        ' which decides how the error is handled.
        Com02.Com02_JudgeVBReportError(XlsxReport1, e)
    End Sub

#End Region

#Region "入力チェック"

    ''' <summary>
    ''' 名称コンボの入力チェック
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub txtTitleCdFr_Validated(sender As Object, e As EventArgs) Handles txtTitleCdFr.Validated

        ' The codes are compared as strings, not numbers, so the rule holds for equal-length
        ' codes. For example, From "0120" with To "0100" raises To to "0120", and an empty To also
        ' takes the From value because "" sorts first.
        If txtTitleCdTo.Text < txtTitleCdFr.Text Then
            txtTitleCdTo.Text = txtTitleCdFr.Text
        End If

    End Sub

    ''' <summary>
    ''' 名称コンボの入力チェック
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub txtTitleCdFr2_Validated(sender As Object, e As EventArgs) Handles txtTitleCdFr2.Validated

        ' This applies the same string-ordering rule to the second code range.
        If txtTitleCdTo2.Text < txtTitleCdFr2.Text Then
            txtTitleCdTo2.Text = txtTitleCdFr2.Text
        End If

    End Sub

    ''' <summary>
    ''' 期間From入力チェック
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub txtKikanFr_Validated(sender As Object, e As EventArgs) Handles txtKikanFr.Validated

        '期間２からTOも連動
        Dim WW_ERR_SW As String = ""
        ' This starts at -255, so the second period is left alone unless the lookup explicitly
        ' returns 0.
        Dim WW_RESULT As Integer = -255

        Dim WW_HANBAI As FK01.gtypHanbInfo = New FK01.gtypHanbInfo
        Dim WW_KESSANYM As String = ""

        ' The dates are compared as text, which orders them chronologically only when both use the
        ' same fixed-width format.
        If txtKikanTo.Text < txtKikanFr.Text Then
            txtKikanTo.Text = txtKikanFr.Text
        End If

        ' A closing year-month is computed from the trimmed From date and passed to
        ' FK01_GetHanbInfo, which fills WW_HANBAI with that sales period's start and end dates.
        FK01.FK01_CalcKessanYmd(Trim(txtKikanFr.Text), WW_KESSANYM)
        WW_RESULT = FK01.FK01_GetHanbInfo(WW_KESSANYM, WW_HANBAI, WW_ERR_SW)
        ' Both a zero result and an empty error text are required. On failure the second period
        ' keeps its old values and no message is shown here. This runs even when chkKikanSiyo is
        ' off.
        If WW_RESULT = 0 And WW_ERR_SW = "" Then
            txtKikanFr2.Text = WW_HANBAI.FROM_YMD
            txtKikanTo2.Text = WW_HANBAI.TO_YMD
        End If

    End Sub

    ''' <summary>
    ''' 期間From2入力チェック
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub txtKikanFr2_Validated(sender As Object, e As EventArgs) Handles txtKikanFr2.Validated

        '期間＿to入力チェック
        If txtKikanTo2.Text < txtKikanFr2.Text Then
            ' Raising To to equal From keeps the second period from ending before it starts; as
            ' above, this depends on both dates sharing the same text format.
            txtKikanTo2.Text = txtKikanFr2.Text
        End If

    End Sub

#End Region

End Class
