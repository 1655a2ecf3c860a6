''' <summary>
''' 会社データ新規追加: 新しい会社（M02_KAISYA）とその販売年度（C02_HANB_NDO）、運用設定
''' （C15_UNYO、複写元の会社から）を作り、選んだマスタを複写元の会社から写す。
''' </summary>
Public Class FRM_C01_001

    ''' <summary>複写できるマスタ（操作ログの名称、テーブル、先に写す必要のあるテーブル）</summary>
    Private Shared ReadOnly m_MstDef As String(,) = {
        {C_MSTNM_TOKSK, "M32_TOKSK", ""}, {C_MSTNM_NOUNYU, "M33_NOUNYUSAKI", "M32_TOKSK"},
        {C_MSTNM_SIRSK, "M42_SIRSK", ""}, {C_MSTNM_CHOKUSO, "M34_CHOKUSOSAKI", "M32_TOKSK"},
        {C_MSTNM_HIN, "M52_HIN", ""}, {C_MSTNM_SOUKO, "M50_SOUKO", ""},
        {C_MSTNM_JIGYO, "M20_JIGYOUSYO", ""}, {C_MSTNM_BUKA, "M28_BUKA", ""},
        {C_MSTNM_TAN, "M29_TANTO", ""}, {C_MSTNM_KOUSEIHIN, "M59_KOUSEI_HIN_H", "M52_HIN"},
        {C_MSTNM_KOUSEIHIN, "M60_KOUSEI_HIN_B", "M52_HIN"},
        {C_MSTNM_TOKSK_BNR, "M31_TOKSK_BNR", ""}, {C_MSTNM_SIRSK_BNR, "M41_SIRSK_BNR", ""},
        {C_MSTNM_HIN_BNR, "M51_HIN_BNR", ""}, {C_MSTNM_TANI, "M21_TANI", ""},
        {C_MSTNM_KEISYO, "M22_KEISYO", ""}, {C_MSTNM_TIKU, "M27_TIKU", ""},
        {C_MSTNM_SOUKO_BNR, "M49_SOUKO_BNR", ""}, {C_MSTNM_SIHARAI, "M70_SIHARAI", ""},
        {C_MSTNM_MOKUTEKI, "M71_MOKUTEKI", ""}, {C_MSTNM_HINSYU, "M62_HIN_SYU", ""},
        {C_MSTNM_TEKIYO, "M08_TEKIYOU", ""}, {C_MSTNM_KOZA, "M24_KOZA", ""},
        {C_MSTNM_TOKSK_TNK, "M54_TOKSK_HIN_TNK", "M32_TOKSK"}, {C_MSTNM_SIRSK_TNK, "M55_SIRSK_HIN_TNK", "M42_SIRSK"},
        {C_MSTNM_HIN_TNK, "M56_T_N_HIN_SUR_TNK", "M52_HIN"}, {C_MSTNM_KIKAN_TNK, "M61_KIKAN_TNK", "M52_HIN"},
        {C_MSTNM_KAISYU, "M23_KAISYU", ""}, {C_MSTNM_INSATU_TNK, "M09_TOKSK_HIN_INSATU", "M32_TOKSK"},
        {C_MSTNM_INSATU_TNK, "M10_SIRSK_HIN_INSATU", "M42_SIRSK"}, {C_MSTNM_KENGEN, "M30_KENGEN", "M29_TANTO"}}

#Region "初期処理"
    Private Sub FRM_C01_001_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Receives the company list from GetKaisya for the copy-source combo.
        Dim ds As New DataSet
        Dim strErrMsg As String = ""

        '起動中プログラムに画面を登録する（メニューが表示を待つ）
        FK01_UpdateActivePG(gstrPgID, Me.Handle, strErrMsg)

        m_clsKaisya = New CLS_M02_Kaisya(gcnnMain)
        m_clsHanbNdo = New CLS_C02_HanbNdo(gcnnMain)
        ' Starts empty so the list exists before ErrCheck rebuilds it.
        m_ListCopyMst = New List(Of typeCopyMst)

        ' Months "01" to "12"; index 2 selects "03" as the default closing month.
        For i As Integer = 1 To 12
            cboKessanMM.Items.Add(i.ToString("00"))
        Next
        cboKessanMM.SelectedIndex = 2
        For Each cbo As ComboBox In New ComboBox() {cboTankaSyosu, cboSurSyosu, cboJurSyosu}
            ' Decimal places 0 to 4 for the three display settings, each defaulting to "0".
            cbo.Items.AddRange(New Object() {"0", "1", "2", "3", "4"})
            cbo.SelectedIndex = 0
        Next

        '複写元の会社
        cboMotoKaisya.Items.Add("")
        ' Items read "code name"; if the read fails, only the leading blank item stays, which
        ' means no copy source.
        If m_clsKaisya.GetKaisya(ds, "", strErrMsg) = 0 Then
            For Each dr As DataRow In ds.Tables(0).Rows
                cboMotoKaisya.Items.Add(CStr(dr("KAISYA_CD")) & " " & CStr(dr("KAISYA_NM")))
            Next
        End If
        cboMotoKaisya.SelectedIndex = 0

        '複写するマスタ（名称ごとに一行）
        For i As Integer = 0 To m_MstDef.GetUpperBound(0)
            ' m_MstDef names some masters twice (two tables each for 構成品 and 印刷単価), so each name
            ' is listed once, and checking it selects every table with that name.
            If Not lstCopyMst.Items.Contains(m_MstDef(i, 0)) Then lstCopyMst.Items.Add(m_MstDef(i, 0))
        Next
    End Sub
#End Region

#Region "実行"
    Protected Overrides Sub SubF5Syori()
        Dim strMsg As String

        ' F5 is marked in use; the Finally restores it on every exit, including the early Exit Sub
        ' paths.
        SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.InUse)
        Try
            ' ErrCheck must run first because it sets m_NewKaisyaCd, which the confirmation text
            ' uses.
            strMsg = ErrCheck()
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If
            ' The default button is No, so pressing Enter cancels.
            If MessageBox.Show("会社データ[" & m_NewKaisyaCd & "]を作成します。よろしいですか？", C_MSGBOX_TITLE,
                               MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) <> DialogResult.Yes Then Exit Sub

            strMsg = ""
            If SubMainProc(strMsg) = 0 Then
                MessageBox.Show("会社データ[" & m_NewKaisyaCd & "]を作成しました。", C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Information)
                ' Only the code is cleared; the other inputs stay, and reusing the same code would
                ' now fail the existing-code check.
                txtKaisyaCd.Text = ""
            Else
                MessageBox.Show("会社データの作成に失敗しました。" & vbCrLf & strMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        Finally
            SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.CanUse)
        End Try
    End Sub

    ''' <summary>
    ''' 画面の入力を調べ、m_NewKaisyaCd・m_NewKessanMd99・小数桁・m_ListCopyMst に置く。
    ''' 戻り値: エラーメッセージ（"" は正常）
    ''' </summary>
    Public Function ErrCheck() As String
        Dim ds As New DataSet

        m_NewKaisyaCd = Trim(txtKaisyaCd.Text)
        If m_NewKaisyaCd = "" Then txtKaisyaCd.Focus() : Return "会社コードを入力して下さい。"
        ' Accepted only when the code has exactly four characters, every one a digit, and it is
        ' not FK01.C_KAISYA_NONE.
        If m_NewKaisyaCd.Length <> 4 OrElse Not m_NewKaisyaCd.All(Function(c) Char.IsDigit(c)) OrElse m_NewKaisyaCd = FK01.C_KAISYA_NONE Then
            txtKaisyaCd.Focus() : Return "会社コードは 0001～9998 の4桁で入力して下さい。"
        End If
        ' Only an Ok result, meaning a row came back, is treated as an existing company.
        If gcnnMain.ExecuteAdapter("SELECT KAISYA_CD FROM M02_KAISYA WHERE KAISYA_CD = @p0", ds, "", m_NewKaisyaCd) = Com01Def.Com01Err.Ok Then
            txtKaisyaCd.Focus() : Return "会社コード[" & m_NewKaisyaCd & "]は既に登録されています。"
        End If
        If Trim(txtKaisyaNm.Text) = "" Then txtKaisyaNm.Focus() : Return "会社名を入力して下さい。"
        ' For example, "03" becomes "0399"; InsertKaisya reads its first two characters back as
        ' the closing month.
        m_NewKessanMd99 = CStr(cboKessanMM.SelectedItem) & "99"
        m_TankaSyosuDisp = CStr(cboTankaSyosu.SelectedItem)
        m_SurSyosuDisp = CStr(cboSurSyosu.SelectedItem)
        m_JurSyosuDisp = CStr(cboJurSyosu.SelectedItem)

        ' Rebuilt in m_MstDef order, where every table named as a prerequisite comes earlier than
        ' the tables that need it, so SubMainProc copies dependencies first.
        m_ListCopyMst = New List(Of typeCopyMst)
        For i As Integer = 0 To m_MstDef.GetUpperBound(0)
            If Not lstCopyMst.CheckedItems.Contains(m_MstDef(i, 0)) Then Continue For
            Dim typ As New typeCopyMst
            typ.Initialize()
            typ.sTableNm = m_MstDef(i, 1)
            typ.sErrCheckTbl = m_MstDef(i, 2)
            m_ListCopyMst.Add(typ)
        Next
        ' A copy source is required only when at least one master is checked.
        If m_ListCopyMst.Count > 0 AndAlso MotoKaisyaCd() = "" Then cboMotoKaisya.Focus() : Return "複写元の会社を選択して下さい。"
        For Each typ As typeCopyMst In m_ListCopyMst
            ' Each selected table's prerequisite must also be selected; for example,
            ' M33_NOUNYUSAKI without M32_TOKSK returns a message naming both masters.
            If typ.sErrCheckTbl <> "" AndAlso Not m_ListCopyMst.Any(Function(t) t.sTableNm = typ.sErrCheckTbl) Then
                Return "「" & MstNm(typ.sTableNm) & "」を複写する場合は「" & MstNm(typ.sErrCheckTbl) & "」も選択して下さい。"
            End If
        Next
        Return ""
    End Function

    ''' <summary>複写元の会社コード（未選択は ""）</summary>
    Private Function MotoKaisyaCd() As String
        ' A space is appended so Split always yields an element 0: "0001 name " gives "0001", and
        ' the blank item gives "".
        Return Trim(Split(CStr(cboMotoKaisya.SelectedItem) & " ", " ")(0))
    End Function

    ''' <summary>
    ''' Returns the display name of the first matching row, or the table name unchanged if none
    ''' matches.
    ''' </summary>
    Private Shared Function MstNm(ByVal PI_TableNm As String) As String
        For i As Integer = 0 To m_MstDef.GetUpperBound(0)
            If m_MstDef(i, 1) = PI_TableNm Then Return m_MstDef(i, 0)
        Next
        Return PI_TableNm
    End Function

    ''' <summary>
    ''' 会社・販売年度・運用設定を登録し、選んだマスタを複写する（一つのトランザクション）。
    ''' 戻り値: 0 正常、-1 エラー（PO_ErrMsg）
    ''' </summary>
    Private Function SubMainProc(ByRef PO_ErrMsg As String) As Integer
        Dim strMoto As String = MotoKaisyaCd()
        ' Step 0 is the company insert, and step i+1 is the i-th copied table, matching the
        ' indexes passed to ShowProgress below.
        Dim steps As New List(Of String)({"会社・販売年度・運用設定"})
        steps.AddRange(m_ListCopyMst.Select(Function(t) MstNm(t.sTableNm) & "（" & t.sTableNm & "）"))

        ' Preset to failure so every Exit Function path returns -1.
        SubMainProc = -1
        Me.Cursor = Cursors.WaitCursor
        m_frmSyori = New FRM_COM09_001(Me, False, steps.ToArray())
        Try
            If gcnnMain.BeginTrans() <> Com01Def.Com01Err.Ok Then PO_ErrMsg = gcnnMain.ErrorMessage : Exit Function
            m_frmSyori.ShowProgress(0, 0, 1)
            ' Any failure rolls back the company rows and every copy made so far together.
            If InsertKaisya(strMoto, PO_ErrMsg) <> 0 Then gcnnMain.RollBack() : Exit Function
            m_frmSyori.ShowProgress(0, 1, 1)

            For i As Integer = 0 To m_ListCopyMst.Count - 1
                m_frmSyori.ShowProgress(i + 1, 0, 1)
                If CopyMst(m_ListCopyMst(i).sTableNm, strMoto, PO_ErrMsg) <> 0 Then gcnnMain.RollBack() : Exit Function
                FK01.FK01_WriteOpeLog("複写", "会社[" & m_NewKaisyaCd & "] " & MstNm(m_ListCopyMst(i).sTableNm) & " 複写元[" & strMoto & "]")
                m_frmSyori.ShowProgress(i + 1, 1, 1)
            Next
            If gcnnMain.Commit() <> Com01Def.Com01Err.Ok Then PO_ErrMsg = gcnnMain.ErrorMessage : Exit Function
            FK01.FK01_WriteOpeLog("実行", "会社[" & m_NewKaisyaCd & "]作成")
            SubMainProc = 0
        Catch ex As Exception
            ' An exception also rolls back; the Finally then closes the progress dialog on every
            ' path.
            gcnnMain.RollBack()
            PO_ErrMsg = ex.Message
        Finally
            m_frmSyori.Close()
            m_frmSyori.Dispose()
            m_frmSyori = Nothing
            Me.Cursor = Cursors.Default
        End Try
    End Function

    ''' <summary>M02_KAISYA、C02_HANB_NDO（今日を含む年度）、C15_UNYO（複写元の会社から、小数桁は画面の値）</summary>
    Private Function InsertKaisya(ByVal PI_Moto As String, ByRef PO_ErrMsg As String) As Integer
        Dim strRyk As String = Trim(txtKaisyaRyk.Text)
        ' With no abbreviation entered, the first 10 characters of the name are used.
        If strRyk = "" Then strRyk = Strings.Left(Trim(txtKaisyaNm.Text), 10)
        If gcnnMain.RunSql("INSERT INTO M02_KAISYA (KAISYA_CD, KAISYA_NM, KAISYA_RYK) VALUES (@p0, @p1, @p2)", 0,
                           m_NewKaisyaCd, Trim(txtKaisyaNm.Text), strRyk) <> Com01Def.Com01Err.Ok Then GoTo ERR_EXIT

        '販売年度: 決算月の月末が今日以後で最初に来る年度
        Dim intMM As Integer = CInt(Strings.Left(m_NewKessanMd99, 2))
        ' The fiscal year is based on the server's clock.
        Dim dtToday As Date = CDate(gcnnMain.GetSvrTime(True))
        ' The closing date is the last day of the closing month this year, or next year if that
        ' day has passed; for closing month 03 and today in May, SETL_YMD is 03-31 of next year.
        Dim dtSetl As New Date(dtToday.Year, intMM, Date.DaysInMonth(dtToday.Year, intMM))
        If dtSetl < dtToday Then dtSetl = New Date(dtToday.Year + 1, intMM, Date.DaysInMonth(dtToday.Year + 1, intMM))
        ' FROM_YMD is the first day of the month eleven months before the closing month, which
        ' gives a twelve-month year.
        Dim dtFrom As Date = New Date(dtSetl.Year, dtSetl.Month, 1).AddMonths(-11)
        Dim vals As New List(Of Object)({m_NewKaisyaCd, dtSetl.ToString("yyyyMMdd"), dtFrom.ToString("yyyyMMdd"), dtSetl.ToString("yyyyMMdd")})
        ' MON_SIMYMD_n is the last day of the n-th month, computed as dtFrom plus n months minus
        ' one day; MON_SIMYMD_12 equals SETL_YMD.
        For i As Integer = 0 To 11
            vals.Add(dtFrom.AddMonths(i + 1).AddDays(-1).ToString("yyyyMMdd"))
        Next
        If gcnnMain.RunSql("INSERT INTO C02_HANB_NDO (KAISYA_CD, SETL_YMD, FROM_YMD, TO_YMD, MON_SIMYMD_1, MON_SIMYMD_2, MON_SIMYMD_3, MON_SIMYMD_4, " &
                           "MON_SIMYMD_5, MON_SIMYMD_6, MON_SIMYMD_7, MON_SIMYMD_8, MON_SIMYMD_9, MON_SIMYMD_10, MON_SIMYMD_11, MON_SIMYMD_12) " &
                           "VALUES (@p0, @p1, @p2, @p3, @p4, @p5, @p6, @p7, @p8, @p9, @p10, @p11, @p12, @p13, @p14, @p15)", 0, vals.ToArray()) <> Com01Def.Com01Err.Ok Then GoTo ERR_EXIT

        '運用設定
        If PI_Moto <> "" AndAlso CopyMst("C15_UNYO", PI_Moto, PO_ErrMsg) <> 0 Then Return -1
        ' C15_UNYO is copied from the source first, so these three screen values overwrite the
        ' copied ones; only rows with blank PG_ID and TAN_CD are touched.
        For Each kv As String() In New String()() {New String() {"TANKA_SYOSU_DISP", m_TankaSyosuDisp}, New String() {"SUR_SYOSU_DISP", m_SurSyosuDisp}, New String() {"JUR_SYOSU_DISP", m_JurSyosuDisp}}
            Dim intRows As Integer = 0
            If gcnnMain.RunSql("UPDATE C15_UNYO SET UNYO_VAL = @p0, INPMAN = @p1 WHERE KAISYA_CD = @p2 AND PG_ID = '' AND TAN_CD = '' AND UNYO_KEY = @p3",
                               intRows, kv(1), gstrInpMan, m_NewKaisyaCd, kv(0)) <> Com01Def.Com01Err.Ok Then GoTo ERR_EXIT
            ' No row was updated, so the setting is inserted instead.
            If intRows = 0 AndAlso gcnnMain.RunSql("INSERT INTO C15_UNYO (KAISYA_CD, PG_ID, TAN_CD, UNYO_KEY, UNYO_VAL, INPMAN) VALUES (@p0, '', '', @p1, @p2, @p3)",
                                                    0, m_NewKaisyaCd, kv(0), kv(1), gstrInpMan) <> Com01Def.Com01Err.Ok Then GoTo ERR_EXIT
        Next
        Return 0
' Reached only after a RunSql failure; the CopyMst path returns directly because CopyMst has
' already set PO_ErrMsg.
ERR_EXIT:
        PO_ErrMsg = gcnnMain.ErrorMessage
        Return -1
    End Function

    ''' <summary>一つのテーブルの複写元の会社の行を、新しい会社コードで写す</summary>
    Private Function CopyMst(ByVal PI_TableNm As String, ByVal PI_Moto As String, ByRef PO_ErrMsg As String) As Integer
        Dim ds As New DataSet
        ' WHERE 1 = 0 returns no rows but still yields the column list, so only Ers counts as
        ' failure here.
        If gcnnMain.ExecuteAdapter("SELECT * FROM " & PI_TableNm & " WHERE 1 = 0", ds, "") = Com01Def.Com01Err.Ers Then
            PO_ErrMsg = gcnnMain.ErrorMessage : Return -1
        End If
        Dim cols As New List(Of String)
        For Each col As DataColumn In ds.Tables(0).Columns
            ' KAISYA_CD is excluded from the column list and supplied as @p0, the new company
            ' code.
            If col.ColumnName.ToUpper <> "KAISYA_CD" Then cols.Add(col.ColumnName)
        Next
        Dim strCols As String = String.Join(", ", cols)
        ' A single INSERT … SELECT copies every row the source company has in this table.
        If gcnnMain.RunSql("INSERT INTO " & PI_TableNm & " (KAISYA_CD, " & strCols & ") SELECT @p0, " & strCols &
                           " FROM " & PI_TableNm & " WHERE KAISYA_CD = @p1", 0, m_NewKaisyaCd, PI_Moto) <> Com01Def.Com01Err.Ok Then
            PO_ErrMsg = PI_TableNm & ": " & gcnnMain.ErrorMessage : Return -1
        End If
        Return 0
    End Function
#End Region

End Class
