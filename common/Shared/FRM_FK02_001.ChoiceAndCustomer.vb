Option Strict On

Imports System.Data.SqlClient

Imports FarPoint.Win.Spread

Partial Public Class FRM_FK02_001
    Inherits System.Windows.Forms.Form

#Region "定数定義"
#End Region

#Region "クラス変数定義"

#End Region

#Region "イベントハンドル"
    ''' <summary>
    ''' Takes the row active in spdMain. In Hin_Multi mode it only adds that row to the sub list and
    ''' keeps the form open; in the other modes it copies the row into the FK02 global record for
    ''' the mode, sets gblnFK02_Select and closes.
    ''' </summary>
    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click

        Dim strMSG As String = ""

        Try

            ' With no table or no rows, Exit Try leaves the form open and nothing is returned.
            If m_ds.Tables.Count = 0 Then
                Exit Try
            End If
            If m_ds.Tables(0).Rows.Count = 0 Then
                Exit Try
            End If

            ' In Hin_Multi mode OK never closes the form; the list is finished with btnKettei.
            If m_iniFK02Mode = FK02.FK02Mode.Hin_Multi Then
                ' The spread's active row index is used directly as the index into the first table
                ' of m_ds.
                Dim dr As DataRow = m_ds.Tables(0).Rows(spdMain.ActiveSheet.ActiveRowIndex)
                AddRow_spdSub(dr)
                Exit Try
            End If

            Dim row As DataRow
            ' The form's own mode and SQL are stored in FK02 globals before any record is filled,
            ' so they are set even for a mode the Select Case does not cover.
            FK02.genmFK02_Mode = Me.m_iniFK02Mode
            FK02.gstrFK02_Sql = Me.m_iniSql
            row = m_ds.Tables(0).Rows(spdMain.ActiveSheet.ActiveRowIndex)

            ' Each case fills only its own global record; records for other modes keep whatever an
            ' earlier call left in them, so the caller has to read the one that matches
            ' genmFK02_Mode.
            Select Case FK02.genmFK02_Mode
                Case FK02.FK02Mode.Toksk
                    ' Toksk and Seqsk share SetTokskRec, and Sirsk and Sihsk share SetSirskRec;
                    ' only the target global differs.
                    SetTokskRec(row, FK02.genmFK02_Mode, FK02.gusrFK02_Toksk)

                Case FK02.FK02Mode.Seqsk
                    SetTokskRec(row, FK02.genmFK02_Mode, FK02.gusrFK02_Seqsk)

                Case FK02.FK02Mode.Sirsk
                    SetSirskRec(row, FK02.genmFK02_Mode, FK02.gusrFK02_Sirsk)

                Case FK02.FK02Mode.Sihsk
                    SetSirskRec(row, FK02.genmFK02_Mode, FK02.gusrFK02_Sihsk)

                Case FK02.FK02Mode.Nounyu
                    ' Each column is trimmed. A NULL column makes CStr throw, and the Catch then
                    ' shows the message while the select flag stays unset and the form stays open.
                    FK02.gusrFK02_Nounyu.NOUNYU_CD = Trim(CStr(row.Item("NOUNYU_CD")))
                    FK02.gusrFK02_Nounyu.NOUNYU_NM1 = Trim(CStr(row.Item("NOUNYU_NM1")))
                    FK02.gusrFK02_Nounyu.NOUNYU_NM2 = Trim(CStr(row.Item("NOUNYU_NM2")))
                    FK02.gusrFK02_Nounyu.TOKSK_CD = Trim(CStr(row.Item("TOKSK_CD")))
                    FK02.gusrFK02_Nounyu.NOUNYU_RM = Trim(CStr(row.Item("NOUNYU_RM")))
                    FK02.gusrFK02_Nounyu.POST_NO = Trim(CStr(row.Item("POST_NO")))
                    FK02.gusrFK02_Nounyu.ADR1 = Trim(CStr(row.Item("ADR1")))
                    FK02.gusrFK02_Nounyu.ADR2 = Trim(CStr(row.Item("ADR2")))
                    FK02.gusrFK02_Nounyu.TELNO = Trim(CStr(row.Item("TELNO")))
                    FK02.gusrFK02_Nounyu.FAXNO = Trim(CStr(row.Item("FAXNO")))
                    FK02.gusrFK02_Nounyu.JIGYOU_CD = Trim(CStr(row.Item("JIGYOU_CD")))

                Case FK02.FK02Mode.Chokuso
                    FK02.gusrFK02_Chokuso.CHOKUSO_CD = Trim(CStr(row.Item("CHOKUSO_CD")))
                    FK02.gusrFK02_Chokuso.CHOKUSO_NM1 = Trim(CStr(row.Item("CHOKUSO_NM1")))
                    FK02.gusrFK02_Chokuso.CHOKUSO_NM2 = Trim(CStr(row.Item("CHOKUSO_NM2")))
                    FK02.gusrFK02_Chokuso.SIRSK_CD = Trim(CStr(row.Item("SIRSK_CD")))
                    FK02.gusrFK02_Chokuso.CHOKUSO_RM = Trim(CStr(row.Item("CHOKUSO_RM")))
                    FK02.gusrFK02_Chokuso.POST_NO = Trim(CStr(row.Item("POST_NO")))
                    FK02.gusrFK02_Chokuso.ADR1 = Trim(CStr(row.Item("ADR1")))
                    FK02.gusrFK02_Chokuso.ADR2 = Trim(CStr(row.Item("ADR2")))
                    FK02.gusrFK02_Chokuso.TELNO = Trim(CStr(row.Item("TELNO")))
                    FK02.gusrFK02_Chokuso.JIGYOU_CD = Trim(CStr(row.Item("JIGYOU_CD")))

                Case FK02.FK02Mode.Unsou
                    FK02.gusrFK02_Unsou.UNSOU_CD = Trim(CStr(row.Item("UNSOU_CD")))
                    FK02.gusrFK02_Unsou.UNSOU_NM = Trim(CStr(row.Item("UNSOU_NM")))

                Case FK02.FK02Mode.Soufu
                    FK02.gusrFK02_Soufu.SOUFU_CD = Trim(CStr(row.Item("SOUFU_CD")))
                    FK02.gusrFK02_Soufu.SOUFU_NM1 = Trim(CStr(row.Item("SOUFU_NM1")))
                    FK02.gusrFK02_Soufu.SOUFU_NM2 = Trim(CStr(row.Item("SOUFU_NM2")))
                    FK02.gusrFK02_Soufu.SOUFU_RM = Trim(CStr(row.Item("SOUFU_RM")))
                    FK02.gusrFK02_Soufu.POST_NO = Trim(CStr(row.Item("POST_NO")))
                    FK02.gusrFK02_Soufu.ADR1 = Trim(CStr(row.Item("ADR1")))
                    FK02.gusrFK02_Soufu.ADR2 = Trim(CStr(row.Item("ADR2")))
                    FK02.gusrFK02_Soufu.TELNO = Trim(CStr(row.Item("TELNO")))

                Case FK02.FK02Mode.Hin
                    SetHinRec(row, FK02.gusrFK02_Hin)

                Case FK02.FK02Mode.Tekiyou
                    FK02.gusrFK02_Tekiyou.TEKI_CD = Trim(CStr(row.Item("TEKI_CD")))
                    FK02.gusrFK02_Tekiyou.TEKI_NM1 = Trim(CStr(row.Item("TEKI_NM1")))
                    FK02.gusrFK02_Tekiyou.TEKI_NM2 = Trim(CStr(row.Item("TEKI_NM2")))

                Case FK02.FK02Mode.Koza
                    FK02.gusrFK02_Koza.KOZA_CD = Trim(CStr(row.Item("KOZA_CD")))
                    FK02.gusrFK02_Koza.BANK_CD = Trim(CStr(row.Item("BANK_CD")))
                    FK02.gusrFK02_Koza.SITEN_CD = Trim(CStr(row.Item("SITEN_CD")))
                    ' KOZA_SYU is converted to the enum genmKozaSyu rather than trimmed like the
                    ' text columns.
                    FK02.gusrFK02_Koza.KOZA_SYU = CType(row.Item("KOZA_SYU"), FKDef.genmKozaSyu)
                    FK02.gusrFK02_Koza.KOZA_SYU_NM = Trim(CStr(row.Item("KOZA_SYU_NM")))
                    FK02.gusrFK02_Koza.KOZA_NO = Trim(CStr(row.Item("KOZA_NO")))
                    FK02.gusrFK02_Koza.KOZA_NM = Trim(CStr(row.Item("KOZA_NM")))
                    FK02.gusrFK02_Koza.BANK_KM = Trim(CStr(row.Item("BANK_KM")))
                    FK02.gusrFK02_Koza.SITEN_KM = Trim(CStr(row.Item("SITEN_KM")))
                    FK02.gusrFK02_Koza.KANAMEIGI = Trim(CStr(row.Item("KANAMEIGI")))
                    FK02.gusrFK02_Koza.YAYOI_HJO = Trim(CStr(row.Item("YAYOI_HJO")))
                    FK02.gusrFK02_Koza.BUGYO_HJO = Trim(CStr(row.Item("BUGYO_HJO")))

            End Select

            ' Reached only when every column above was read without error.
            FK02.gblnFK02_Select = True
            Me.Close()

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is this handler itself, so the message names this class
            ' and method rather than the place where the exception arose.
            Dim st As StackFrame = (New StackTrace).GetFrame(0)
            strMSG = ex.Message & vbCrLf & vbCrLf _
                    & st.GetMethod.ReflectedType.ToString & vbCrLf _
                    & st.GetMethod.Name
        Finally
            ' Finally shows the message only when one was set; a plain Exit Try leaves it empty
            ' and shows nothing.
            If strMSG <> "" Then
                MessageBox.Show(strMSG, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Returns every row gathered in m_dtHinMulti as a list in FK02.gusrFK02Multi_Hin, sets
    ''' gblnFK02_Select and closes; with no rows the form stays open.
    ''' </summary>
    Private Sub btnKettei_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnKettei.Click
        Dim strMSG As String = ""
        Try

            ' Nothing happens when no product has been added to the multi list.
            If m_dtHinMulti Is Nothing OrElse m_dtHinMulti.Rows.Count = 0 Then
                Exit Try
            End If

            FK02.genmFK02_Mode = Me.m_iniFK02Mode
            FK02.gstrFK02_Sql = Me.m_iniSql

            ' 複数の商品を返すための複数件リストを生成し返す
            FK02.gusrFK02Multi_Hin = New List(Of FK02.gtypHin_Rec)
            For i As Integer = 0 To m_dtHinMulti.Rows.Count - 1
                ' A new record is created and initialized for each row before SetHinRec fills it,
                ' so any field SetHinRec leaves unset keeps its initial value.
                Dim typHin As New FK02.gtypHin_Rec
                typHin.Initialize()
                Dim dr As DataRow = m_dtHinMulti.Rows(i)
                FK02.SetHinRec(dr, typHin)
                FK02.gusrFK02Multi_Hin.Add(typHin)
            Next

            FK02.gblnFK02_Select = True
            Me.Close()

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
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click

        ' False tells the caller that nothing was chosen; the global records are left as they
        ' were.
        FK02.gblnFK02_Select = False
        Me.Close()

    End Sub

#End Region

#Region "public関数"

    ''' <summary>
    ''' 得意先検索実行
    ''' </summary>
    ''' <param name="PI_Bassui">検索文字列（抽出条件）</param>
    Private Sub SearchToksk(ByRef PI_Bassui() As String)

        ' The query is built as SELECT columns + gstrFK02_Sql + extra conditions + ORDER BY and
        ' fills m_ds. The column list ends with a comma and every extra condition starts with AND,
        ' so gstrFK02_Sql has to supply the remaining columns, the FROM with alias TK and a WHERE
        ' clause.
        Dim strBassui As String
        Dim strWHERE As String = ""
        Dim strSQL As String = ""
        Dim strSELECT As String = ""

        Dim typComErr As Com01Def.Com01Err
        Dim strMSG As String = ""

        Try

            ' gstrFK02_Top 0 means no row limit; any other value n gives SELECT TOP n.
            If FK02.gstrFK02_Top = 0 Then
                strSELECT = strSELECT & "SELECT "
            Else
                strSELECT = strSELECT & "SELECT TOP " & CStr(FK02.gstrFK02_Top) & " "
            End If

            strSELECT = strSELECT & " TK.TOKSK_CD, TK.TOKSK_KM, TK.TOKSK_NM1, TK.TOKSK_NM2, TK.TOKSK_RM, TK.JIGYOU_CD, TK.EIG_TNT_CD, TK.TOKSK_SYUBETU, "
            strSELECT = strSELECT & " TK.SEQSK_CD, TK.SIME_TYPE, TK.KAISYU_CD_TUDO, TK.SIME_YMD1, TK.KAISYU_CD1, "
            strSELECT = strSELECT & " TK.CHUKET_MD, TK.CHUKET_KAISYU_CD, TK.HONKET_MD, TK.HONKET_KAISYU_CD,"
            strSELECT = strSELECT & " TK.YAYOI_HJO, TK.BUGYO_TORISK, TK.BUGYO_HJO, "
            strSELECT = strSELECT & " TK.YSN_T_DAY, TK.YSN_T_GAK, TK.YSN_R_DAY, TK.YSN_R_GAK, TK.SOUSAI_SIRSK_CD, "

            ' 事業所コード
            If Not cboJigyou.SelectedItem Is Nothing AndAlso cboJigyou.SelectedItem.Tag.ToString <> "" Then
                ' Rows with an empty JIGYOU_CD are kept along with those of the chosen code.
                strWHERE = strWHERE & " AND (TK.JIGYOU_CD = '" & cboJigyou.SelectedItem.Tag.ToString & "' OR TK.JIGYOU_CD = '')"
            End If

            '電話番号
            If txtTel.Text.Trim.Replace("-", "") <> "" Then
                ' Hyphens are removed on both sides and the text is matched anywhere in the
                ' number: input 1-23 becomes 123 and matches any TELNO whose hyphen-free form
                ' contains 123.
                strWHERE = strWHERE & " AND (REPLACE(TK.TELNO,'-','') LIKE N'%" + txtTel.Text.Trim.Replace("-", "").Replace("'", "''") + "%')"
            End If

            ' m_Aimai chooses the column, and each non-empty word adds its own AND, so a row has
            ' to match every word; m_TopWiidCard is put in front of each word and % after it.
            Select Case m_Aimai
                Case enmAimai.Cd 'コード前方一致
                    For Each strBassui In PI_Bassui
                        If strBassui <> "" Then
                            ' LOWER on both sides, together with COLLATE Japanese_CI_AS_KS, makes
                            ' the match case-insensitive.
                            strWHERE = strWHERE & " AND (LOWER(TK.TOKSK_CD) LIKE LOWER('" & m_TopWiidCard & Com06_ForSql(strBassui, False) & "%') COLLATE Japanese_CI_AS_KS ) "
                        End If
                    Next

                Case enmAimai.Km 'カナ省略前方一致
                    For Each strBassui In PI_Bassui
                        If strBassui <> "" Then
                            strWHERE = strWHERE & " AND (LOWER(TK.TOKSK_KM) LIKE LOWER(N'" & m_TopWiidCard & Com06_ForSql(strBassui, False) & "%') COLLATE Japanese_CI_AS_KS ) "
                        End If
                    Next

                Case enmAimai.Nm 'カナ名一致
                    For Each strBassui In PI_Bassui
                        If strBassui <> "" Then
                            ' A word matches when either TOKSK_NM1 or TOKSK_NM2 starts with it,
                            ' after m_TopWiidCard.
                            strWHERE = strWHERE & " AND ((LOWER(TK.TOKSK_NM1) LIKE LOWER(N'" & m_TopWiidCard & Com06_ForSql(strBassui, False) & "%') COLLATE Japanese_CI_AS_KS ) OR " &
                                                         "(LOWER(TK.TOKSK_NM2) LIKE LOWER(N'" & m_TopWiidCard & Com06_ForSql(strBassui, False) & "%') COLLATE Japanese_CI_AS_KS ))"
                        End If
                    Next

            End Select

            ' カナ対応
            If m_kensakuKana.Length > 0 Then
                ' The kana prefixes are ORed into one group: {ア, イ} gives (TK.TOKSK_KM LIKE N'ア%'
                ' OR TK.TOKSK_KM LIKE N'イ%'), which is then ANDed with the other conditions.
                Dim strKanaStr As String = ""
                For i As Integer = 0 To m_kensakuKana.Length - 1
                    If i = 0 Then
                        strKanaStr = " TK.TOKSK_KM LIKE N'" & m_kensakuKana(i).Replace("'", "''") & "%' "
                    Else
                        strKanaStr = strKanaStr & " OR TK.TOKSK_KM LIKE N'" & m_kensakuKana(i).Replace("'", "''") & "%' "
                    End If
                Next i

                strWHERE = strWHERE & " AND (" & strKanaStr & ") "
            End If

            strSQL = strSELECT & gstrFK02_Sql & strWHERE

            ' cboSortKey index 1 sorts by TOKSK_KM and any other index by TOKSK_CD; cboSortType
            ' index 1 sorts descending and any other index ascending.
            If cboSortKey.SelectedIndex = 1 Then
                If cboSortType.SelectedIndex = 1 Then
                    strSQL = strSQL & "ORDER BY TK.TOKSK_KM DESC"
                Else
                    strSQL = strSQL & "ORDER BY TK.TOKSK_KM ASC"
                End If
            Else
                If cboSortType.SelectedIndex = 1 Then
                    strSQL = strSQL & "ORDER BY TK.TOKSK_CD DESC"
                Else
                    strSQL = strSQL & "ORDER BY TK.TOKSK_CD ASC"
                End If
            End If

            ' The result goes into m_ds, which btnOk_Click reads by the spread's active row; Inv
            ' (no rows) is not reported, but any other non-zero code is.
            typComErr = gcnnMain.ExecuteAdapter(strSQL, m_ds, "")
            If typComErr <> 0 And typComErr <> Com01Def.Com01Err.Inv Then
                strMSG = "得意先マスタの読み込みに失敗しました。"
                Exit Try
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
    ''' 請求先検索実行
    ''' </summary>
    ''' <param name="PI_Bassui">検索文字列（抽出条件）</param>
    Private Sub SearchSeqsk(ByRef PI_Bassui() As String)

        ' Uses the same query and filters as SearchToksk over alias TK and differs only in the
        ' failure message, so any difference in the rows comes from gstrFK02_Sql.
        Dim strBassui As String
        Dim strWHERE As String = ""
        Dim strSQL As String = ""
        Dim strSELECT As String = ""

        Dim typComErr As Com01Def.Com01Err
        Dim strMSG As String = ""

        Try

            ' As in SearchToksk, 0 means no limit and n gives SELECT TOP n.
            If FK02.gstrFK02_Top = 0 Then
                strSELECT = strSELECT & "SELECT "
            Else
                strSELECT = strSELECT & "SELECT TOP " & CStr(FK02.gstrFK02_Top) & " "
            End If

            strSELECT = strSELECT & " TK.TOKSK_CD, TK.TOKSK_KM, TK.TOKSK_NM1, TK.TOKSK_NM2, TK.TOKSK_RM, TK.JIGYOU_CD, TK.EIG_TNT_CD, TK.TOKSK_SYUBETU, "
            strSELECT = strSELECT & " TK.SEQSK_CD, TK.SIME_TYPE, TK.KAISYU_CD_TUDO, TK.SIME_YMD1, TK.KAISYU_CD1, "
            strSELECT = strSELECT & " TK.CHUKET_MD, TK.CHUKET_KAISYU_CD, TK.HONKET_MD, TK.HONKET_KAISYU_CD,"
            strSELECT = strSELECT & " TK.YAYOI_HJO, TK.BUGYO_TORISK, TK.BUGYO_HJO, "
            strSELECT = strSELECT & " TK.YSN_T_DAY, TK.YSN_T_GAK, TK.YSN_R_DAY, TK.YSN_R_GAK, TK.SOUSAI_SIRSK_CD, "

            ' 事業所コード
            If Not cboJigyou.SelectedItem Is Nothing AndAlso cboJigyou.SelectedItem.Tag.ToString <> "" Then
                ' Rows with an empty JIGYOU_CD stay in the list along with those of the chosen
                ' code.
                strWHERE = strWHERE & " AND (TK.JIGYOU_CD = '" & cboJigyou.SelectedItem.Tag.ToString & "' OR TK.JIGYOU_CD = '')"
            End If
            '電話番号
            If txtTel.Text.Trim.Replace("-", "") <> "" Then
                ' Hyphens are stripped from both the input and TELNO before the substring match.
                strWHERE = strWHERE & " AND (REPLACE(TK.TELNO,'-','') LIKE N'%" & txtTel.Text.Trim.Replace("-", "").Replace("'", "''") & "%')"
            End If


            ' Every non-empty word adds its own AND on the column chosen by m_Aimai, so all words
            ' must match.
            Select Case m_Aimai
                Case enmAimai.Cd 'コード前方一致
                    For Each strBassui In PI_Bassui
                        If strBassui <> "" Then
                            strWHERE = strWHERE & " AND (LOWER(TK.TOKSK_CD) LIKE LOWER('" & m_TopWiidCard & Com06_ForSql(strBassui, False) & "%') COLLATE Japanese_CI_AS_KS ) "
                        End If
                    Next

                Case enmAimai.Km 'カナ省略前方一致
                    For Each strBassui In PI_Bassui
                        If strBassui <> "" Then
                            strWHERE = strWHERE & " AND (LOWER(TK.TOKSK_KM) LIKE LOWER(N'" & m_TopWiidCard & Com06_ForSql(strBassui, False) & "%') COLLATE Japanese_CI_AS_KS ) "
                        End If
                    Next

                Case enmAimai.Nm 'カナ名一致
                    For Each strBassui In PI_Bassui
                        If strBassui <> "" Then
                            strWHERE = strWHERE & " AND ((LOWER(TK.TOKSK_NM1) LIKE LOWER(N'" & m_TopWiidCard & Com06_ForSql(strBassui, False) & "%') COLLATE Japanese_CI_AS_KS ) OR " &
                                                         "(LOWER(TK.TOKSK_NM2) LIKE LOWER(N'" & m_TopWiidCard & Com06_ForSql(strBassui, False) & "%') COLLATE Japanese_CI_AS_KS ))"
                        End If
                    Next

            End Select

            ' カナ対応
            If m_kensakuKana.Length > 0 Then
                ' The kana prefixes are ORed together, and the group is then ANDed with the rest.
                Dim strKanaStr As String = ""
                For i As Integer = 0 To m_kensakuKana.Length - 1
                    If i = 0 Then
                        strKanaStr = " TK.TOKSK_KM LIKE N'" & m_kensakuKana(i).Replace("'", "''") & "%' "
                    Else
                        strKanaStr = strKanaStr & " OR TK.TOKSK_KM LIKE N'" & m_kensakuKana(i).Replace("'", "''") & "%' "
                    End If
                Next i

                strWHERE = strWHERE & " AND (" & strKanaStr & ") "
            End If

            strSQL = strSELECT & gstrFK02_Sql & strWHERE

            ' Index 1 of cboSortKey sorts by TOKSK_KM, otherwise by TOKSK_CD; index 1 of
            ' cboSortType makes the sort descending.
            If cboSortKey.SelectedIndex = 1 Then
                If cboSortType.SelectedIndex = 1 Then
                    strSQL = strSQL & "ORDER BY TK.TOKSK_KM DESC"
                Else
                    strSQL = strSQL & "ORDER BY TK.TOKSK_KM ASC"
                End If
            Else
                If cboSortType.SelectedIndex = 1 Then
                    strSQL = strSQL & "ORDER BY TK.TOKSK_CD DESC"
                Else
                    strSQL = strSQL & "ORDER BY TK.TOKSK_CD ASC"
                End If
            End If

            ' Fills m_ds for btnOk_Click; Inv (no rows) passes without a message.
            typComErr = gcnnMain.ExecuteAdapter(strSQL, m_ds, "")
            If typComErr <> 0 And typComErr <> Com01Def.Com01Err.Inv Then
                strMSG = "得意先マスタの読み込みに失敗しました。（請求先取得）"
                Exit Try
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

#End Region

End Class
